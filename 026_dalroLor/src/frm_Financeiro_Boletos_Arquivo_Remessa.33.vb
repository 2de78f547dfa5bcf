Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports nMivorio.Tools
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports Mivorio.Empresarial

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    Private Sub Gera_Arquivo_Caixa_240()
        'Gera Arquivo Remessa Banco Caixa Econômica Federal
        Dim cmd_Remessa As New ADODB.Recordset
        Dim cmd2_Remessa As New ADODB.Recordset
        Dim cmd_Insert As New ADODB.Recordset
        Dim SQL_Remessa As String
        Dim dlg As New SaveFileDialog

        Dim n_Cont As Integer = 1
        Dim st_Endereco As String = ""
        Dim st_CEP As String = ""
        Dim st_Cidade As String = ""
        Dim st_Estado As String = ""
        ' Text that does not convert to Long throws here, outside the Try, so Trata_Erros is not
        ' reached.
        Dim Cd_Convenio As Long = txt_Convenio.Text

        Dim oParametro As New jalneMex.Conexao

        oParametro.Ds_Usuario = frm_Principal.st_Usuario.Text
        oParametro.Ds_Periodo = frm_Principal.st_Periodo.Text
        oParametro.Ds_UF = frm_Principal.st_UF.Text
        oParametro.st_Status_Principal = frm_Principal.st_Status
        oParametro.Tag_Exportacao = ""
        oParametro.frm_Pai_Principal = frm_Principal

        oParametro.CnBanco_Principal = ConexaoBd.CnBanco
        oParametro.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
        oParametro.X_Database_Log_Principal = X_Database_Log
        oParametro.Codigo_Empresa_Principal = Codigo_Empresa
        oParametro.Codigo_Filial_Principal = Codigo_Filial
        oParametro.Codigo_Usuario_Principal = Codigo_Usuario

        oParametro.ErrorProvider_Principal = frm_Principal.ErrorProvider
        oParametro.img_Menus_Principal = frm_Principal.img_Menus
        oParametro.sta_Menu_Principal = frm_Principal.sta_Menu
        oParametro.Loading_Principal = frm_Principal.Loading

        oParametro.User_DB_Principal = ConexaoBd.User_DB
        oParametro.Senha_DB_Principal = ConexaoBd.Senha_DB

        oParametro.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        oParametro.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio

        oParametro.frm_Chamou_Principal = frm_Chamou

        Dim oBol As New jalneMex.Boleto(oParametro)

        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\" & "Remessas") Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\" & "Remessas")
        End If

        dlg.Title = "Arquivo Texto"
        ' Suggested name is CB + day + month + 01.REM, taken from the local clock; on 5 March it
        ' is "CB050301.REM". The headers take their date from the server instead.
        dlg.FileName = "CB" & Format$(DatePart("d", Now), "00") & Format$(DatePart("M", Now), "00") & "01.REM"
        dlg.Filter = "Texto (*.txt) |*.txt"

        Dim X_DsCaminho As String
        ' A blank DS_CAMINHO_REMESSA for this agreement falls back to the Remessas folder under
        ' the application directory.
        X_DsCaminho = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cd_Convenio, "", "")
        If Trim(X_DsCaminho) <> "" Then
            If Not System.IO.Directory.Exists(X_DsCaminho) Then
                System.IO.Directory.CreateDirectory(X_DsCaminho)
            End If

            dlg.InitialDirectory = X_DsCaminho
        Else
            dlg.InitialDirectory = My.Application.Info.DirectoryPath & "\" & "Remessas"
        End If

        ' Cancelling returns before any file is created.
        If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        If Trim(dlg.FileName) = "" Then
            Exit Sub
        End If

        ' The writer overwrites any existing file of that name. ASCII encoding writes each
        ' non-ASCII character as a single '?', so column widths hold. Address parts go through
        ' RemoveAcentos before they are written to avoid that.
        Dim oArquivo As New System.IO.StreamWriter(dlg.FileName, False, System.Text.Encoding.ASCII)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
            Application.DoEvents()

            With cmd_Remessa
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is adUseClient; a client-side cursor is what makes RecordCount hold the real
                ' row count tested below.
                .CursorLocation = 3
            End With

            SQL_Remessa = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & Cd_Convenio
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , cmd_Remessa, SQL_Remessa)
            SQL_Remessa = String.Empty

            ' The writer has already created the file, so this exit leaves it on disk with no
            ' content and does not raise NR_REMESSA.
            If cmd_Remessa.RecordCount = 0 Then
                MsgBox("Nenhum Boleto à Gerar.", 48, My.Application.Info.Title)
                cmd_Remessa.Close()
                oArquivo.Close()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
            Application.DoEvents()

            'Cabeçalho Arquivo Remessa

            oArquivo.Write("104") 'Codigo Bco
            oArquivo.Write("0000") 'Codigo Lote
            oArquivo.Write("0") '1 Caracter(final) - Tipo Registro= Header
            oArquivo.Write(Space(9)) 'Uso Caixa Filler
            ' Strips the mask so only digits remain, e.g. "12.345.678/0001-90" becomes 14 digits
            ' and is typed 2. Any other length, not just 11, is typed 1.
            Dim stInscricao As String = Replace(CStr(cmd_Remessa.Fields("NR_CPFCNPJ_FILIAL").Value), ".", "")
            stInscricao = Replace(stInscricao, "/", "")
            stInscricao = Replace(stInscricao, "-", "")

            If Len(stInscricao) = 14 Then
                oArquivo.Write("2") 'Tipo Inscrição(1 caracter) 1 Fisica 2 Juridica
            Else
                oArquivo.Write("1") 'Tipo Inscrição(1 caracter) 1 Fisica 2 Juridica
            End If

            oArquivo.Write(stInscricao) 'Nr Inscrição 14 Caracteres
            oArquivo.Write("00000000000000000000")
            ' Format pads but never truncates: 1234 gives "01234", while a 6-digit agency would
            ' widen the record.
            oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_AGENCIA").Value), "00000")) '4 Caracteres
            oArquivo.Write(cmd_Remessa.Fields("NR_AGENCIA_DV").Value) '1 Caracter

            oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_CONVENIO").Value), "000000"))
            oArquivo.Write("0000000") 'Uso Caixa
            oArquivo.Write("0") 'DV Codigo Convenio
            ' Name is cut or space-padded to exactly 30 characters so the following columns stay
            ' in place.
            If Len(cmd_Remessa.Fields("DS_FILIAL").Value) > 30 Then
                oArquivo.Write(Mid(CStr(cmd_Remessa.Fields("DS_FILIAL").Value), 1, 30)) 'Nome Filial
            Else
                oArquivo.Write(cmd_Remessa.Fields("DS_FILIAL").Value & Space(30 - Len(cmd_Remessa.Fields("DS_FILIAL").Value)))
            End If

            oArquivo.Write("CAIXA ECONOMICA FEDERAL       ") '30 Caracteres FIXOS

            oArquivo.Write(Space(10))
            oArquivo.Write("1") '1 Caracter - 1 Remessa n_Envio > 1 SE FOR PAGAMENTO
            ' Date and time come from Busca_DataHora_Servidor, not the workstation clock.
            oArquivo.Write(Format(Busca_DataHora_Servidor(1), "ddMMyyyy"))
            oArquivo.Write(Format(Busca_DataHora_Servidor(3), "HHmmss"))
            ' The file carries the next remittance number while the table still holds the current
            ' one. With NR_REMESSA 41 this writes "000042"; the table reaches 42 only after the
            ' file is closed.
            oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_REMESSA").Value) + 1, "000000")) '6 Caracteres
            oArquivo.Write("050") 'Fixo
            oArquivo.Write("00000")
            oArquivo.Write(Space(20)) 'Uso Caixa
            oArquivo.Write(Space(20)) 'Uso Reservado
            oArquivo.Write(Space(4)) 'Fixo Espacos
            oArquivo.Write(Space(25)) 'Uso Caixa

            oArquivo.WriteLine("")

            'Cabecalho Lote Arquivo Remessa

            oArquivo.Write("104") 'Codigo Bco

            ' The same NR_REMESSA + 1 value is the lot number here and in every P and Q record,
            ' e.g. 41 gives "0042". From 9999 on, Format yields five digits and shifts the record.
            oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_REMESSA").Value) + 1, "0000")) '4 Caracteres

            oArquivo.Write("1") '1 Caracter - Tipo Registro = Header de Lote
            oArquivo.Write("R") '1 Caracter Fixo tras R
            oArquivo.Write("01") '2 Caracteres Cobrança Caixa = 01
            oArquivo.Write("00") '2 Caracteres Fixo 00
            oArquivo.Write("030") '3 Caracteres Fixo 030

            oArquivo.Write(Space(1))
            If Len(stInscricao) = 14 Then
                oArquivo.Write("2") 'Tipo Inscrição(1 caracter) 1 Fisica 2 Juridica
            Else
                oArquivo.Write("1") 'Tipo Inscrição(1 caracter) 1 Fisica 2 Juridica
            End If

            oArquivo.Write("0")
            oArquivo.Write(stInscricao) 'Nr Inscrição 14 Caracteres

            oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_CONVENIO").Value), "000000"))
            oArquivo.Write("00000000000000")
            oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_AGENCIA").Value), "00000")) '5 Caracteres com DV ACRESCIDO AG INFORMADA
            oArquivo.Write(cmd_Remessa.Fields("NR_AGENCIA_DV").Value) '1 Caracter - ESTA NAO PRECISA INFORMAR NO ARQUIVO
            oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_CONVENIO").Value), "000000"))

            oArquivo.Write(Space(7)) 'Uso Caixa
            oArquivo.Write("0") 'Comando Caixa

            If Len(cmd_Remessa.Fields("DS_FILIAL").Value) > 30 Then
                oArquivo.Write(Mid(CStr(cmd_Remessa.Fields("DS_FILIAL").Value), 1, 30)) 'Nome Filial
            Else
                oArquivo.Write(cmd_Remessa.Fields("DS_FILIAL").Value & Space(30 - Len(cmd_Remessa.Fields("DS_FILIAL").Value)))
            End If

            oArquivo.Write(Space(40)) 'Mensagem
            oArquivo.Write(Space(40)) 'Mensagem

            ' Same number as the file header, padded to 8 digits: 41 gives "00000042".
            oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_REMESSA").Value) + 1, "00000000")) '8 Caracteres + 00 n_Envio > 1 SE FOR PAGAMENTO
            oArquivo.Write(Format(Busca_DataHora_Servidor(1), "ddMMyyyy"))

            oArquivo.Write(Space(8)) 'Uso Caixa

            oArquivo.Write(Space(33)) 'Fixos Espacos

            oArquivo.WriteLine("")

            n_Cont = n_Cont + 1 'Incrementa + 1 - PELO HEADER DE LOTE DO ARQUIVO

            With cmd2_Remessa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            SQL_Remessa = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , cmd2_Remessa, SQL_Remessa)
            SQL_Remessa = String.Empty

            Dim st_Efeito As String = ""

            ' With no pending bills only the headers and trailer are written, and NR_REMESSA is
            ' still raised afterwards.
            If cmd2_Remessa.RecordCount > 0 Then

                stInscricao = Replace(cmd2_Remessa.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                stInscricao = Replace(stInscricao, "/", "")
                stInscricao = Replace(stInscricao, "-", "")

                While Not cmd2_Remessa.EOF
                    ' Either flag at "1" sends the bill down the write-off / due-date-change path;
                    ' only bills with both flags off get the registration record.
                    If cmd2_Remessa.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or
                    cmd2_Remessa.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                        'Detalhe Arquivo Remessa Registro de Boletos Baixados ***

                        oArquivo.Write("104") 'Codigo Bco
                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_REMESSA").Value) + 1, "0000")) '4 Caracteres
                        oArquivo.Write("3") '1 Caracter - Tipo Registro = DETALHE
                        oArquivo.Write(Format(n_Cont - 1, "00000")) '5 Caracteres Sequencial no Lote
                        oArquivo.Write("P") '1 Caracter - esta fixo aqui
                        oArquivo.Write(Space(1)) 'Corresponde ao Codigo do Movimento - ESPACO

                        ' Each flag holds the text "1" or "0"; CBool turns "1" into True and "0"
                        ' into False before the call.
                        st_Efeito = CStr(GetCodigoOcorrencia(CBool(cmd2_Remessa.Fields("X_GERAR_OCORRENCIA_BAIXA").Value), cmd2_Remessa.Fields("NR_CONVENIO").Value))
                        oArquivo.Write(st_Efeito)

                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_AGENCIA").Value), "00000")) '5 Caracteres com DV ACRESCIDO AG INFORMADA
                        oArquivo.Write(cmd_Remessa.Fields("NR_AGENCIA_DV").Value) '1 Caracter - ESTA NAO PRECISA INFORMAR NO ARQUIVO
                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_CONVENIO").Value), "000000")) '6
                        oArquivo.Write("00000000000")
                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_CARTEIRA").Value), "00")) '2 Caracteres
                        ' Nosso número is "14" followed by 13 digits, 15 characters in all: 987
                        ' gives "140000000000987".
                        oArquivo.Write("14" & Format(CDbl(cmd2_Remessa.Fields("NR_NOSSO_NUMERO").Value), "0000000000000")) '15 Caracteres
                        oArquivo.Write("0") 'USO CAIXA MODALIDADE CBR
                        oArquivo.Write("0") 'CARACTER 0 CASA DECIMAL QUANTIDADE MOEDA
                        oArquivo.Write("0") 'Carteira de Variação CBR
                        oArquivo.Write("0") 'Carteira de Variação 2 CBR
                        oArquivo.Write("0") 'USO CAIXA
                        oArquivo.Write(Format(CDbl(cmd2_Remessa.Fields("NR_DOCUMENTO").Value), "00000000000")) '11 Caracteres
                        oArquivo.Write(Space(4)) 'BRANCOS USO CAIXA

                        ' The new due date is written only for a pure due-date change. When both
                        ' flags are "1" the write-off wins and the date stays zeros.
                        If cmd2_Remessa.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" _
                       AndAlso cmd2_Remessa.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                            oArquivo.Write(Format(CDate(cmd2_Remessa.Fields("DT_VENCIMENTO").Value), "ddMMyyyy"))
                        Else
                            oArquivo.Write("00000000") 'Zeros qndo for baixa
                        End If

                        ' A write-off sends the installment value; a due-date change sends the
                        ' open balance. Both are in cents with the fraction dropped: 123.456 gives
                        ' 12345, written as "000000000012345".
                        If cmd2_Remessa.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                            oArquivo.Write(Format(Int(cmd2_Remessa.Fields("VL_PARCELA").Value * 100), "000000000000000")) '15 Caracteres do Lote
                        Else
                            oArquivo.Write(Format(Int(cmd2_Remessa.Fields("VL_SALDO").Value * 100), "000000000000000")) '15 Caracteres do Lote
                        End If

                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_AGENCIA").Value), "00000")) '5 Caracteres com DV ACRESCIDO AG INFORMADA
                        oArquivo.Write(cmd_Remessa.Fields("NR_AGENCIA_DV").Value) '1 Caracter - ESTA NAO PRECISA INFORMAR NO ARQUIVO

                        oArquivo.Write("00") 'ESPECIE DO DOC Caracteres 01 a 04
                        oArquivo.Write(" ") 'ACEITE CARACTER LETRA A OU B
                        oArquivo.Write("00000000") 'DATA DE EMISSAO DO DOCUMENTO
                        oArquivo.Write("0") '1 PAGAMENTO ATRASO 2 % MENSAL 3 VALOR POR DIA
                        oArquivo.Write(Space(8)) 'GRADONA AO VENCIMENTO

                        oArquivo.Write("000000000000000") 'VALOR DE MORA Caracteres 81 A 95
                        oArquivo.Write("0") '1 DESCONTO POR ANTECIP 2 % BASEADO NO VALOR FATURADO 3 VALOR POR DIA
                        oArquivo.Write("00000000") '2001 Caracteres 82 a 89
                        oArquivo.Write("000000000000000") '15 Caracteres do Lote
                        oArquivo.Write("000000000000000") '15 Caracteres do Lote
                        oArquivo.Write("000000000000000") '15 Caracteres do Lote
                        ' 25 characters, the same width as the "CR" reference in the registration
                        ' record.
                        oArquivo.Write("  " & "000000000000" & Space(11)) 'CADASTRO EMPRESA CLIENTE
                        oArquivo.Write("0") 'INSTRUCAO CANCELAMENTO PROTESTO
                        oArquivo.Write(Space(2)) 'USO CAIXA BRANCOS
                        oArquivo.Write("0")

                        oArquivo.Write(Space(3)) 'USO CAIXA BRANCOS
                        oArquivo.Write("00") 'MOEDA CBR CHAVE CARATERES ZEROS
                        oArquivo.Write("0000000000") 'MOEDA CBR CHAVE CARATERES ZEROS
                        oArquivo.Write(Space(1)) 'USO CAIXA BRANCOS

                        oArquivo.WriteLine("")

                    Else

                        'Detalhe Arquivo Remessa Registro de Boletos

                        oArquivo.Write("104") 'Codigo Bco
                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_REMESSA").Value) + 1, "0000")) '4 Caracteres
                        oArquivo.Write("3") '1 Caracter - Tipo Registro = DETALHE
                        oArquivo.Write(Format(n_Cont - 1, "00000")) '5 Caracteres Sequencial no Lote
                        oArquivo.Write("P") '1 Caracter - esta fixo aqui
                        oArquivo.Write(Space(1)) 'Corresponde ao Codigo do Movimento - ESPACO
                        st_Efeito = Format(CDbl(cmd_Remessa.Fields("CD_COMANDO").Value), "00")
                        oArquivo.Write(st_Efeito) 'Comando Incluir Boleto
                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_AGENCIA").Value), "00000")) '5 Caracteres com DV ACRESCIDO AG INFORMADA
                        oArquivo.Write(cmd_Remessa.Fields("NR_AGENCIA_DV").Value) '1 Caracter - ESTA NAO PRECISA INFORMAR NO ARQUIVO
                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_CONVENIO").Value), "000000")) '6
                        oArquivo.Write("00000000000")
                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_CARTEIRA").Value), "00")) '2 Caracteres
                        oArquivo.Write("14" & Format(CDbl(cmd2_Remessa.Fields("NR_NOSSO_NUMERO").Value), "0000000000000")) '16/32 Caracteres
                        oArquivo.Write("1") 'Carteira de Variação CBR
                        oArquivo.Write("1") 'Carteira de Variação 2 CBR
                        oArquivo.Write("2") 'Modalidade de Carteira de Cobrança Sem Registro
                        ' Only an explicit False writes "2"; any other value, including True,
                        ' writes "1".
                        If cmd2_Remessa.Fields("X_BANCO_EMITE_BOLETO").Value = False Then 'Tipo Documento
                            oArquivo.Write("2")
                        Else
                            oArquivo.Write("1")
                        End If

                        oArquivo.Write("0")
                        oArquivo.Write(Format(CDbl(cmd2_Remessa.Fields("NR_DOCUMENTO").Value), "00000000000")) '11 Caracteres
                        oArquivo.Write(Space(4)) 'BRANCOS USO CAIXA
                        oArquivo.Write(Format(CDate(cmd2_Remessa.Fields("DT_VENCIMENTO").Value), "ddMMyyyy"))
                        ' Open balance in cents, fraction dropped by Int, padded to 15 digits.
                        oArquivo.Write(Format(Int(cmd2_Remessa.Fields("VL_SALDO").Value * 100), "000000000000000")) '15 Caracteres do Lote
                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_AGENCIA").Value), "00000")) '5 Caracteres com DV ACRESCIDO AG INFORMADA
                        oArquivo.Write(cmd_Remessa.Fields("NR_AGENCIA_DV").Value) '1 Caracter - ESTA NAO PRECISA INFORMAR NO ARQUIVO
                        oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("CD_ESPECIE").Value), "00")) 'ESPECIE DO DOC Caracteres 01 a 04
                        oArquivo.Write(cmd_Remessa.Fields("DS_ACEITE").Value) 'ACEITE
                        oArquivo.Write(Format(cmd2_Remessa.Fields("DT_EMISSAO").Value, "ddMMyyyy")) 'DATA DE EMISSAO DO DOCUMENTO
                        oArquivo.Write("1") '1 PAGAMENTO ATRASO 2 % MENSAL 3 VALOR POR DIA
                        oArquivo.Write(Space(8)) 'GRADONA AO VENCIMENTO

                        ' The product is written with no decimal places and without the ×100
                        ' applied to the amount fields. 200 × 0.5 gives "000000000000100".
                        oArquivo.Write(Format(cmd2_Remessa.Fields("VL_SALDO").Value * cmd_Remessa.Fields("PR_JUROS_BOLETO").Value, "000000000000000")) 'VALOR DE MORA Caracteres 81 A 95
                        oArquivo.Write("0") '1 DESCONTO POR ANTECIP 2 % BASEADO NO VALOR FATURADO 3 VALOR POR DIA

                        oArquivo.Write(Format(CDate(cmd2_Remessa.Fields("DT_VENCIMENTO").Value), "ddMMyyyy")) '2001 Caracteres 82 a 89
                        oArquivo.Write("000000000000000") '15 Caracteres do Lote
                        oArquivo.Write("000000000000000") '15 Caracteres do Lote
                        oArquivo.Write("000000000000000") '15 Caracteres do Lote

                        ' 2 + 6 + 6 + 11 = 25 characters. Entry 1520, installment 3 gives
                        ' "CR001520000003" followed by 11 spaces.
                        oArquivo.Write("CR" & Format(CDbl(cmd2_Remessa.Fields("CD_LANCAMENTO").Value), "000000") & Format(CDbl(cmd2_Remessa.Fields("NR_PARCELA").Value), "000000") & Space(11))

                        ' Both branches write three characters: "1" plus two-digit days, or "3"
                        ' plus two spaces. Only "S" turns protest on.
                        If cmd_Remessa.Fields("DS_PROTESTAR").Value = "S" Then
                            oArquivo.Write("1") 'DEVOLVER APOS "XX" DIAS PROTESTO CARACTER 2 A 3
                            oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_DIAS_PROTESTO").Value), "00")) 'DEVOLVER APOS "XX" DIAS PROTESTO CARACTER 2 A 3
                        Else
                            oArquivo.Write("3")  'CODIGO PARA PROTESTO NAO PROTESTAR
                            oArquivo.Write(Space(2)) 'DEVOLVER APOS "XX" DIAS PROTESTO CARACTER 2 A 3
                        End If
                        oArquivo.Write("2") 'DEVOLVER APOS "XX" DIAS PROTESTO CARACTER 2 A 3

                        oArquivo.Write(Space(3)) 'USO CAIXA BRANCOS
                        oArquivo.Write("09") 'MOEDA CBR CHAVE CARATERES ZEROS
                        oArquivo.Write("0000000000") 'MOEDA CBR CHAVE CARATERES ZEROS
                        oArquivo.Write(Space(1)) 'USO CAIXA BRANCOS

                        oArquivo.WriteLine("")

                    End If

                    n_Cont = n_Cont + 1 'Incrementa + 1 - CADA SEGMENTO P

                    '' SEGMENTO Q --- Detalhe1O Arquivo Remessa Registro de Cliente
                    '---------------------------------------------------------------------------------------------

                    oArquivo.Write("104") 'Codigo Bco
                    oArquivo.Write(Format(CDbl(cmd_Remessa.Fields("NR_REMESSA").Value) + 1, "0000")) '4 Caracteres
                    oArquivo.Write("3") '1 Caracter - Tipo Registro = DETALHE
                    oArquivo.Write(Format(n_Cont - 1, "00000")) '5 Caracteres Sequencial no Lote
                    oArquivo.Write("Q") '1 Caracter - esta fixo aqui
                    oArquivo.Write(Space(1)) 'Corresponde ao Codigo do Movimento - ESPACO
                    ' A Q record follows every P record, whichever kind of P was written, so each
                    ' bill occupies two lines.
                    oArquivo.Write(st_Efeito) 'Comando 1 Incluir Boleto

                    Dim st_CNPJ_Cliente As String = Replace(cmd2_Remessa.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                    st_CNPJ_Cliente = Replace(st_CNPJ_Cliente, "/", "")
                    st_CNPJ_Cliente = Replace(st_CNPJ_Cliente, "-", "")

                    If Len(st_CNPJ_Cliente) = 14 Then
                        oArquivo.Write("2") 'Tipo Inscrição(1 caracter)
                    Else
                        oArquivo.Write("1") 'Tipo Inscrição(1 caracter)
                    End If

                    oArquivo.Write("0")
                    ' Written unpadded, so the record width depends on the client document having
                    ' exactly 11 or 14 digits after the mask is stripped.
                    oArquivo.Write(st_CNPJ_Cliente) 'ESP.CPF/CNPJ 9 Caracteres Incluindo Filiacao 14 Caracteres
                    ' Payer name is cut or padded to exactly 40 characters.
                    If Len(cmd2_Remessa.Fields("DS_ENTIDADE").Value) > 40 Then
                        oArquivo.Write(Mid(CStr(cmd2_Remessa.Fields("DS_ENTIDADE").Value).RemoveAcentos(), 1, 40)) 'Nome Filial 40 Caracteres
                    Else
                        oArquivo.Write(CStr(cmd2_Remessa.Fields("DS_ENTIDADE").Value).RemoveAcentos() & Space(40 - Len(cmd2_Remessa.Fields("DS_ENTIDADE").Value)))
                    End If

                    Dim st_Bairro As String = ""

                    ' The billing address is used whenever its street is present. Otherwise the
                    ' main address is used, and there the district is added to the street line as
                    ' well as to its own field.
                    If Not IsDBNull(cmd2_Remessa.Fields("DS_ENDERECO_COBRANCA").Value) Then
                        If Not IsDBNull(cmd2_Remessa.Fields("DS_ENDERECO_COBRANCA").Value) Then
                            st_Endereco = cmd2_Remessa.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                        End If

                        If Not IsDBNull(cmd2_Remessa.Fields("NR_NUMERO_COBRANCA").Value) Then
                            st_Endereco = st_Endereco & " " & cmd2_Remessa.Fields("NR_NUMERO_COBRANCA").Value
                        End If

                        If Not IsDBNull(cmd2_Remessa.Fields("DS_LETRA_COBRANCA").Value) Then
                            st_Endereco = st_Endereco & " " & cmd2_Remessa.Fields("DS_LETRA_COBRANCA").Value
                        End If

                        If Not IsDBNull(cmd2_Remessa.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                            st_Endereco = st_Endereco & " " & cmd2_Remessa.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                        End If

                        If Not IsDBNull(cmd2_Remessa.Fields("DS_BAIRRO_COBRANCA").Value) Then
                            st_Bairro = cmd2_Remessa.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                        End If

                    Else
                        If Not IsDBNull(cmd2_Remessa.Fields("DS_ENDERECO").Value) Then
                            st_Endereco = cmd2_Remessa.Fields("DS_ENDERECO").Value.ToString.Trim.RemoveAcentos()
                        End If

                        If Not IsDBNull(cmd2_Remessa.Fields("NR_NUMERO").Value) Then
                            st_Endereco = st_Endereco & " " & cmd2_Remessa.Fields("NR_NUMERO").Value
                        End If

                        If Not IsDBNull(cmd2_Remessa.Fields("DS_LETRA").Value) Then
                            st_Endereco = st_Endereco & " " & cmd2_Remessa.Fields("DS_LETRA").Value
                        End If

                        If Not IsDBNull(cmd2_Remessa.Fields("DS_COMPLEMENTO").Value) Then
                            st_Endereco = st_Endereco & " " & cmd2_Remessa.Fields("DS_COMPLEMENTO").Value.ToString.Trim.RemoveAcentos()
                        End If

                        If Not IsDBNull(cmd2_Remessa.Fields("DS_BAIRRO").Value) Then
                            st_Endereco = st_Endereco & " " & cmd2_Remessa.Fields("DS_BAIRRO").Value.ToString.Trim.RemoveAcentos()
                        End If

                        If Not IsDBNull(cmd2_Remessa.Fields("DS_BAIRRO").Value) Then
                            st_Bairro = cmd2_Remessa.Fields("DS_BAIRRO").Value.ToString.Trim.RemoveAcentos()
                        End If
                    End If

                    ' Street line keeps at most 40 characters after the parts are joined; the
                    ' Format below pads it back to 40.
                    st_Endereco = Strings.Left(Trim(st_Endereco), 40)
                    ' Only the hyphen is removed: "12345-678" gives "12345" and "678" below. A CEP
                    ' without 8 digits makes these fields shorter and shifts the rest of the line.
                    st_CEP = Replace(Trim(cmd2_Remessa.Fields("NR_CEP").Value), "-", "")
                    st_Cidade = Strings.Left(Trim(cmd2_Remessa.Fields("DS_CIDADE").Value).RemoveAcentos(), 15)
                    ' Written as stored, so it has to be exactly two characters to keep the
                    ' columns aligned.
                    st_Estado = cmd2_Remessa.Fields("DS_UF").Value

                    oArquivo.Write(String.Format("{0,-40}", Mid(st_Endereco, 1, 40))) 'Endereço
                    oArquivo.Write(String.Format("{0,-15}", Mid(st_Bairro, 1, 15))) 'Bairro
                    oArquivo.Write(Mid(st_CEP, 1, 5)) 'CEP
                    oArquivo.Write(Mid(st_CEP, 6, 3)) 'SUFIXO CEP
                    If Len(st_Cidade) > 15 Then
                        oArquivo.Write(Mid(st_Cidade, 1, 15))
                    Else
                        oArquivo.Write(st_Cidade & Space(15 - Len(st_Cidade)))
                    End If
                    oArquivo.Write(st_Estado)
                    oArquivo.Write(Space(1)) 'Filler Caixa
                    oArquivo.Write(Space(15))
                    oArquivo.Write(Space(40)) 'Consequencia - Esta fixo com Espacos
                    oArquivo.Write(Space(3)) 'Fixo Caixa Brancos
                    oArquivo.Write(Space(20)) 'Fixo Caixa Brancos
                    oArquivo.Write(Space(8)) 'Fixo Caixa Brancos

                    oArquivo.WriteLine("")

                    n_Cont = n_Cont + 1 'Incrementa + 1 - CADA INSERT

                    ' Advances to the next bill; without it the loop repeats the same record
                    ' forever.
                    cmd2_Remessa.MoveNext()

                End While
                cmd2_Remessa.Close()
                cmd2_Remessa = Nothing

            End If

            cmd2_Remessa = Nothing

            '' TRAILLER DO ARQUIVO REMESSA
            '--------------------------------------------------------------------------------------------------------------------------------

            oArquivo.Write("104") 'Codigo Bco
            ' Lot 9999 with record type 9 marks the file trailer.
            oArquivo.Write("9999") 'Codigo Lote
            oArquivo.Write("9") '1 Caracter - Tipo Registro Header Arquivo
            oArquivo.Write(Space(9)) '9 ESPACOS Uso Caixa
            oArquivo.Write("000001") 'Quantidade de Lotes
            oArquivo.Write(Format(n_Cont + 1, "000000")) 'Contador (6 caracteres

            oArquivo.Write(Space(6)) 'Contador (6 caracteres SE FOR CNAB S 240 E REGISTROS

            oArquivo.Write(Space(205))

            oArquivo.WriteLine("")

            ' Reads the agreement key from the recordset before it is closed; the UPDATE below
            ' runs after that.
            Cd_Convenio = cmd_Remessa.Fields("CD_CONVENIO").Value

            cmd_Remessa.Close()
            cmd_Remessa = Nothing

            ' The file is closed before the counter is raised, so a failure while writing leaves
            ' NR_REMESSA unchanged. The next run then writes the same number again.
            oArquivo.Close()

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

            ' Raising the counter by one makes the stored value match the NR_REMESSA + 1 written
            ' in the headers. It must run after the file is complete and before the bills are
            ' updated.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & Cd_Convenio)
            Atualiza_Titulos_Gerados()

            MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The partly written file stays on disk. When the error comes before the UPDATE,
            ' neither the counter nor the bills are changed.
            oArquivo.Close()
            Fechar_Recordset(cmd_Remessa)
            Fechar_Recordset(cmd2_Remessa)

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
