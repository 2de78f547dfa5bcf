Imports System.IO
Imports ADODB
Imports System.Text
Imports Mivorio.Empresarial
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the remittance file for the agreement typed in txt_Convenio: a header, one detail per
    ''' pending slip of the current user, and a trailer. It then advances the agreement's
    ''' NR_REMESSA. Every record is 400 characters and ends with its own 6-digit sequence number.
    ''' </summary>
    Private Sub Gera_Arquivo_SulCredi_Correspondente_Bradesco()

        Dim rs_dados As New ADODB.Recordset
        Dim SQL As String
        Dim rs_Remessa_Dados As New ADODB.Recordset
        Dim rs_usuarios As New ADODB.Recordset

        Dim sfd As New SaveFileDialog

        ' The record sequence starts at 1 for the header and rises by one per record. With three
        ' slips, the header is 000001, the details are 000002 to 000004 and the trailer is 000005.
        Dim nr_arquivo As Integer = 1

        Dim pr_juros As String = ""
        Dim pr_multa As String = ""
        Dim nr_dias_protesto As String = ""
        Dim nr_dias_desconto As String = ""
        Dim ds_entidade As String = ""
        Dim cd_cedente As String = ""
        Dim ds_cedente As String = ""
        Dim ds_Aceite As String = ""
        Dim vl_DescontosAbatimentos As String = "0"
        Dim ds_Mensagem As String = ""
        Dim ds_Endereco As String = ""
        Dim nr_cep As String = ""
        Dim ds_Cidade As String = ""
        Dim ds_UF As String = ""
        Dim cd_convenio As Long
        Dim cd_layout As String = ""
        Dim ds_switch As String = ""
        Dim ds_cabecalho As String = ""
        Dim ds_detalhe As String = ""
        Dim cd_lote As String = ""
        Dim nr_sequencia_registro_lote As Integer = 0
        Dim ds_Variavel_Caminho_Arquivo As String = ""
        Dim cd_remessa As String = ""

        ' The text converts implicitly to a Long, so a non-numeric value raises here, before any
        ' dialog opens. Every SQL filter below that is built from cd_convenio therefore only ever
        ' holds digits.
        cd_convenio = txt_Convenio.Text

        Dim cls_Conexao__Boleto As New jalneMex.Conexao

        cls_Conexao__Boleto.Ds_Usuario = frm_Principal.st_Usuario.Text
        cls_Conexao__Boleto.Ds_Periodo = frm_Principal.st_Periodo.Text
        cls_Conexao__Boleto.Ds_UF = frm_Principal.st_UF.Text

        cls_Conexao__Boleto.st_Status_Principal = frm_Principal.st_Status
        cls_Conexao__Boleto.Tag_Exportacao = ""
        cls_Conexao__Boleto.frm_Pai_Principal = frm_Principal
        cls_Conexao__Boleto.CnBanco_Principal = CnBanco
        cls_Conexao__Boleto.CnBanco_Log_Principal = CnBanco_Log
        cls_Conexao__Boleto.X_Database_Log_Principal = X_Database_Log
        cls_Conexao__Boleto.Codigo_Empresa_Principal = Codigo_Empresa
        cls_Conexao__Boleto.Codigo_Filial_Principal = Codigo_Filial
        cls_Conexao__Boleto.Codigo_Usuario_Principal = Codigo_Usuario
        cls_Conexao__Boleto.ErrorProvider_Principal = frm_Principal.ErrorProvider
        cls_Conexao__Boleto.img_Menus_Principal = frm_Principal.img_Menus
        cls_Conexao__Boleto.sta_Menu_Principal = frm_Principal.sta_Menu
        cls_Conexao__Boleto.Loading_Principal = frm_Principal.Loading
        cls_Conexao__Boleto.User_DB_Principal = User_DB
        cls_Conexao__Boleto.Senha_DB_Principal = Senha_DB
        cls_Conexao__Boleto.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
        cls_Conexao__Boleto.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
        cls_Conexao__Boleto.frm_Chamou_Principal = frm_Chamou

        Dim cls_Boleto As New jalneMex.Boleto(cls_Conexao__Boleto)

        ' This is the fallback folder used when the agreement has no DS_CAMINHO_REMESSA of its
        ' own.
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\" & "Remessas") Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\" & "Remessas")
        End If

        sfd.Title = "Arquivo Texto"
        ' The name is CB, then day, month and hour, then .REM. For example, 5 March at 14h gives
        ' CB050314.REM. Two runs in the same hour suggest the same name.
        sfd.FileName = "CB" & Format(DatePart("d", Now), "00") & _
                       Format(DatePart("M", Now), "00") & _
                       Format(DatePart("h", Now), "00") & ".REM"

        sfd.Filter = "Texto (*.txt) | *.txt"

        'ALTERA O DIRETÓRIO PADRÃO PARA LAYOUT DO SULCREDI COM NÚMERO DO CONVÊNIO PREDEFINIDO NO TBL_FINANCEIRO_BOLETOS_CONVENIOS
        Dim ds_velho As String
        ' Each agreement may set its own output folder. It is created if missing so the dialog can
        ' open in it.
        ds_velho = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & cd_convenio, "", "")

        If Trim(ds_velho) <> "" Then
            If Not System.IO.Directory.Exists(ds_velho) Then
                System.IO.Directory.CreateDirectory(ds_velho)
            End If
            sfd.InitialDirectory = ds_velho
        Else
            sfd.InitialDirectory = My.Application.Info.DirectoryPath & "\" & "Remessas"
        End If

        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Trim(sfd.FileName) <> "" Then

                ' Append is False, so an existing file with this name is overwritten.
                ' Encoding.ASCII turns any non-ASCII character into "?", which is why text fields
                ' are passed through RemoveAcentos before being written.
                Dim sw As New StreamWriter(sfd.FileName, False, Encoding.ASCII)

                Try

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    ' DoEvents lets the status bar repaint before the blocking query runs.
                    Application.DoEvents()

                    With rs_dados
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClientBatch

                        SQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO " & _
                              "WHERE CD_CONVENIO = " & cd_convenio

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_dados, SQL)
                        SQL = String.Empty

                        ' The agreement row drives the header and every detail. Without it, no
                        ' header, details or trailer are written.
                        If .RecordCount = 0 Then
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Call .Close()
                            sw.Close()
                            File.Delete(sfd.FileName)
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        Else

                            'HEADER ARQUIVO''''''''''''''''''''''''''''''''
                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                            Application.DoEvents()

                            ' The header is 400 characters: 26 literal, 20 agreement number, 30
                            ' name, 3 bank, 15 name, 6 date, 10 blanks, 7 remittance number, 277
                            ' blanks and 6 sequence.
                            sw.Write("01REMESSA01COBRANCA       ")

                            sw.Write(Format(CDbl(.Fields("NR_CONVENIO").Value), "00000000000000000000"))

                            ' The guarantor's name replaces the branch name only when
                            ' X_CEDENTE_AVALISTA is non-zero and CD_CEDENTE_AVALISTA is numeric.
                            ' In every other case DS_FILIAL is used.
                            If .Fields("X_CEDENTE_AVALISTA").Value = 0 Then
                                If Len(.Fields("DS_FILIAL").Value) > 30 Then
                                    sw.Write(Mid(CStr(.Fields("DS_FILIAL").Value), 1, 30))
                                Else
                                    ' The length check above keeps Space() from getting a negative
                                    ' count. Names of up to 30 characters are right-padded to
                                    ' exactly 30.
                                    sw.Write(.Fields("DS_FILIAL").Value & Space(30 - Len(.Fields("DS_FILIAL").Value)))
                                End If
                            Else
                                If IsNumeric(.Fields("CD_CEDENTE_AVALISTA").Value) Then
                                    If Len(.Fields("DS_CEDENTE_AVALISTA").Value) > 30 Then
                                        sw.Write(Mid(CStr(.Fields("DS_CEDENTE_AVALISTA").Value), 1, 30))
                                    Else
                                        sw.Write(.Fields("DS_CEDENTE_AVALISTA").Value & Space(30 - Len(.Fields("DS_CEDENTE_AVALISTA").Value)))
                                    End If
                                Else
                                    If Len(.Fields("DS_FILIAL").Value) > 30 Then
                                        sw.Write(Mid(CStr(.Fields("DS_FILIAL").Value), 1, 30))
                                    Else
                                        sw.Write(.Fields("DS_FILIAL").Value & Space(30 - Len(.Fields("DS_FILIAL").Value)))
                                    End If

                                End If
                            End If

                            sw.Write("237")

                            sw.Write("SULCREDI OURO  ")

                            ' The date comes from the database server rather than the local clock,
                            ' so every workstation stamps the same day.
                            sw.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))

                            sw.Write(Space(8))
                            sw.Write("  ")
                            ' The header carries the next remittance number. For example,
                            ' NR_REMESSA 41 gives 0000042, and the UPDATE after the file is closed
                            ' stores 42, so the next file will say 0000043.
                            sw.Write(Format(CDbl(.Fields("NR_REMESSA").Value) + 1, "0000000"))

                            sw.Write(Space(277))

                            sw.Write(Format(nr_arquivo, "000000") & vbNewLine)
                            nr_arquivo += 1

                            With rs_Remessa_Dados
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClientBatch

                                SQL = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA " & _
                                      "WHERE CD_USUARIO = " & Codigo_Usuario
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Remessa_Dados, SQL)
                                SQL = String.Empty

                                Dim Cd_EmpresaFiscal As String = If(.RecordCount > 0, Replace(Replace(Replace(rs_Remessa_Dados.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", ""), "/", ""), "-", ""), "")

                                Dim ds_local As String = ""

                                'Movimentos'''''''''''''''''''''''''''''''''
                                Dim nr_Portador As String

                                ' Entity-level fine, interest, protest and discount settings are
                                ' read only from the first slip row and then apply to every slip
                                ' in the file. A value of zero or less there falls back to the
                                ' agreement's default.
                                If .RecordCount > 0 Then
                                    If CDbl(rs_Remessa_Dados.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                        pr_multa = rs_Remessa_Dados.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                    Else
                                        pr_multa = rs_dados.Fields("PR_MULTA_BOLETO").Value
                                    End If

                                    If CDbl(rs_Remessa_Dados.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                        pr_juros = rs_Remessa_Dados.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                    Else
                                        pr_juros = rs_dados.Fields("PR_JUROS_BOLETO").Value
                                    End If

                                    If CDbl(rs_Remessa_Dados.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                        nr_dias_protesto = rs_Remessa_Dados.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                    Else
                                        nr_dias_protesto = rs_dados.Fields("NR_DIAS_PROTESTO").Value
                                    End If

                                    If CDbl(rs_Remessa_Dados.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                        nr_dias_desconto = rs_Remessa_Dados.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                    Else
                                        nr_dias_desconto = rs_dados.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                    End If

                                    Do While Not .EOF

                                        ' Write-off and due-date-change records keep the same
                                        ' 400-character layout as new entries. They leave the
                                        ' client reference blank and zero most value fields, so
                                        ' the bank can match them on the nosso número alone.
                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                            'Tipo de Registro  001 a 001 N Identição do Registro Detalhe = “1”
                                            sw.Write("1")

                                            'Literal ‘CR’ + Código do Lançamento + Número da Parcela  002 a 020 X Referência-1
                                            sw.Write(Space(19))

                                            'Código da Multa (vide obs *1)  021 a 021 N 0 = Sem Multa 1=Valor fixo 2=Percentual
                                            sw.Write("0")

                                            'Carteira 022 a 024 N Carteira: número atribuído pela cooperativa
                                            sw.Write(Format(CDbl(rs_dados.Fields("NR_CARTEIRA").Value), "000"))

                                            'Agência 025 a 029 9 Com DV (duplo digito verificador)
                                            sw.Write(Format(CDbl(rs_dados.Fields("NR_AGENCIA").Value), "00000"))

                                            'Conta corrente 030 a 034 9 DV (duplo digito verificador)
                                            sw.Write(Format(CDbl(rs_dados.Fields("NR_CONTACORRENTE").Value), "0000000"))
                                            sw.Write(rs_dados.Fields("NR_CONTACORRENTE_DV").Value)

                                            'Código do Cliente 035 a 048 N Código de identificação da cooperativa
                                            sw.Write("  00000000000000" & Space(9))

                                            'Número do Borderô 049 a 051 N Preencher com zeros
                                            sw.Write(Space(3))

                                            'Número de Controle 052 a 055 X Referência-02
                                            sw.Write("0")

                                            'Identificação do Título 056 a 066 N Nosso Número
                                            'Obrigatoriamente com dígitos verificadores
                                            sw.Write("0000")

                                            sw.Write(Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "00000000000"))

                                            'Dígito de auto-conferência 067 a 067 9 Módulo 11
                                            sw.Write(cls_Boleto.CN_DV(Format(CDbl(rs_dados.Fields("NR_CARTEIRA").Value), "000") & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "00000000000"), "237", False, 7))

                                            'Percentual a ser cobrado a cada dia de atraso  068 a 077 N Formato: 999999V999999
                                            sw.Write("0000000000")

                                            'Código de Desconto (vide obs *2)
                                            sw.Write("0")

                                            'Data Limite para Desconto 079 a 084 N Vencimento - Formato: DDMMAA ou “000000”
                                            sw.Write(Space(1))

                                            'Valor do Desconto (vide obs *2)  086 a 098 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Space(10))

                                            'Valor do Imposto Sobre Operações Financeiras -
                                            'IOF  099 a 111 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Space(1))

                                            'Abatimento sobre o valor do título  112 a 124 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write("0")

                                            'Código da Ocorrência
                                            '01 Entrada (ou alteração de vencimento - alterar embutido)
                                            '02 Baixa
                                            sw.Write(Space(2))

                                            'Código da Ocorrência  126 a 127 N Ocorrência do registro: Remessa:
                                            'Obrigatoriamente com dígitos verificadores
                                            sw.Write(GetCodigoOcorrencia(.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, .Fields("NR_CONVENIO").Value))

                                            'Número do Documento 117 a 126 X Referência-03
                                            sw.Write("0000000000")

                                            'Data de Vencimento 128 a 133 N Vencimento - Formato: DDMMAA
                                            If .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                                ' A due date is sent only for a pure due-date
                                                ' change. A row flagged for both write-off and
                                                ' change is sent as a write-off, with 000000 as the
                                                ' date.
                                                sw.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                            Else
                                                sw.Write("000000")
                                            End If

                                            'Valor do Título 134 a 146 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                ' The amount is written in cents and Int truncates.
                                                ' For example, 123.456 becomes 12345, written as
                                                ' 0000000012345. Write-offs send the original
                                                ' installment value, while other records send the
                                                ' outstanding balance.
                                                sw.Write(Format(Int(.Fields("VL_PARCELA").Value * 100), "0000000000000"))
                                            Else
                                                sw.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                            End If

                                            'Agência Cobradora 147 a 154 A Uso da Cooperativa
                                            sw.Write(Space(8))

                                            'Espécie do Movimento 155 a 156 N “00” a cargo do SULCREDI/CREDIFOZ
                                            sw.Write("00")

                                            'Identificação do Aceite 157 a 157 A“N”: sem aceite “A”: com aceite
                                            sw.Write(" ")

                                            'Data de Emissão 158 a 163 N Emissão - Formato: DDMMAA
                                            sw.Write("000000")

                                            'Primeira Instrução (vide obs *3)  164 a 165 N Instrução 1
                                            sw.Write("00")

                                            'Segunda Instrução (vide obs *2 e *3)  166 a 167 N Instrução 2
                                            sw.Write("00")

                                            'Juros de 1 dia 168 a 180 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Format(0, "0000000000000"))

                                            'Desconto até 190 a 195 N Desconto – Formato: DDMMAA
                                            sw.Write(Format(0, "000000"))

                                            'Valor do Desconto - ABATIMENTOS  196 a 208 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Format(0, "0000000000000"))
                                            'Valor IOF  209 a 221 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Space(13))
                                            'Valor Abatimento a ser concedido ou cancelado
                                            'CASO OCORRÊNCIA 04
                                            ''Preencher com zeros nas demais ocorrências
                                            sw.Write(Format(0, "0000000000000"))
                                            'fim caso ocorrencia 34
                                        Else

                                            'Tipo de Registro  001 a 001 N Identição do Registro Detalhe = “1”
                                            sw.Write("1")

                                            'Literal ‘CR’ + Código do Lançamento + Número da Parcela  002 a 020 X Referência-1
                                            sw.Write(Space(19))

                                            'Código da Multa (vide obs *1)  021 a 021 N 0 = Sem Multa 1=Valor fixo 2=Percentual
                                            sw.Write("0")

                                            'Carteira 022 a 024 N Carteira: número atribuído pela cooperativa
                                            sw.Write(Format(CDbl(rs_dados.Fields("NR_CARTEIRA").Value), "000"))

                                            'Agência 025 a 029 9 Com DV (duplo digito verificador)
                                            sw.Write(Format(CDbl(rs_dados.Fields("NR_AGENCIA").Value), "00000"))

                                            'Conta corrente 030 a 034 9 DV (duplo digito verificador)
                                            sw.Write(Format(CDbl(rs_dados.Fields("NR_CONTACORRENTE").Value), "0000000"))
                                            sw.Write(rs_dados.Fields("NR_CONTACORRENTE_DV").Value)

                                            'Código do Cliente 035 a 048 N Código de identificação da cooperativa
                                            sw.Write("CR" & Format(CDbl(.Fields("CD_LANCAMENTO").Value), "0000000") & Format(CDbl(.Fields("NR_PARCELA").Value), "0000000") & Space(9))

                                            'Número do Borderô 049 a 051 N Preencher com zeros
                                            sw.Write(Space(3))

                                            'Número de Controle 052 a 055 X Referência-02
                                            If pr_multa > 0 Then
                                                sw.Write("2")
                                                ' Format uses the current culture's separators
                                                ' before commas are removed, so the width here
                                                ' follows the machine's regional settings. Under a
                                                ' comma-decimal culture, 2 becomes "02,00" and then
                                                ' "0200".
                                                sw.Write(Replace(Format(CDbl(pr_multa), "#,##00.00"), ",", ""))
                                            Else
                                                sw.Write("0")
                                                sw.Write("0000")
                                            End If

                                            'Identificação do Título 056 a 066 N Nosso Número
                                            'Obrigatoriamente com dígitos verificadores
                                            sw.Write(Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "00000000000"))

                                            'Dígito de auto-conferência 067 a 067 9 Módulo 11
                                            sw.Write(cls_Boleto.CN_DV(Format(CDbl(rs_dados.Fields("NR_CARTEIRA").Value), "000") & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "00000000000"), "237", False, 7))

                                            'Percentual a ser cobrado a cada dia de atraso  068 a 077 N Formato: 999999V999999
                                            sw.Write("0000000000")

                                            'Código de Desconto (vide obs *2)
                                            If rs_dados.Fields("X_GERANOSSONUMERO").Value = True Then

                                                sw.Write("2")

                                            Else

                                                sw.Write("1")

                                            End If

                                            'Data Limite para Desconto 079 a 084 N Vencimento - Formato: DDMMAA ou “000000”
                                            sw.Write(Space(1))

                                            'Valor do Desconto (vide obs *2)  086 a 098 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Space(10))

                                            'Valor do Imposto Sobre Operações Financeiras -
                                            'IOF  099 a 111 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Space(1))
                                            sw.Write("2")

                                            'LOTERICA
                                            'REMESSA       EQUIPAMENTO
                                            'REGISTRO      AUTOMATIZADO  DIGITADO
                                            'CREDITO       002           099       
                                            'BAIXA-CANCELAMENTO        010 - 014 - 032
                                            'ALTERA VENC  006           104       

                                            'Abatimento sobre o valor do título  112 a 124 N Formato: 999999999999V99 (S/ Ponto decimal)

                                            sw.Write(Space(2))

                                            'Código da Ocorrência
                                            '01 Entrada (ou alteração de vencimento - alterar embutido)
                                            '02 Baixa
                                            sw.Write(Format(CDbl(rs_dados.Fields("CD_COMANDO").Value), "00"))

                                            'Código da Ocorrência  126 a 127 N Ocorrência do registro: Remessa:
                                            'Obrigatoriamente com dígitos verificadores
                                            sw.Write(Format(CDbl(.Fields("NR_DOCUMENTO").Value), "00000000") & Format(CDbl(.Fields("NR_PARCELA").Value), "00"))

                                            'Número do Documento 117 a 126 X Referência-03
                                            sw.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))

                                            'Data de Vencimento 128 a 133 N Vencimento - Formato: DDMMAA
                                            sw.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))

                                            'Valor do Título 134 a 146 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Space(8))

                                            'Agência Cobradora 147 a 154 A Uso da Cooperativa
                                            sw.Write(Format(CDbl(rs_dados.Fields("CD_ESPECIE").Value), "00"))

                                            'Espécie do Movimento 155 a 156 N “00” a cargo do SULCREDI/CREDIFOZ
                                            sw.Write("N")

                                            'Identificação do Aceite 157 a 157 A“N”: sem aceite “A”: com aceite
                                            sw.Write(Format(.Fields("DT_EMISSAO").Value, "ddMMyy"))

                                            'Data de Emissão 158 a 163 N Emissão - Formato: DDMMAA
                                            If IsNumeric(rs_dados.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                                ' A null or non-numeric instruction code is written
                                                ' as "00" so the field keeps its 2-character width.
                                                sw.Write(Format(CDbl(rs_dados.Fields("CD_PRIMEIRA_INSTRUCAO").Value), "00"))
                                            Else
                                                sw.Write("00")
                                            End If

                                            'Primeira Instrução (vide obs *3)  164 a 165 N Instrução 1
                                            If rs_dados.Fields("DS_PROTESTAR").Value = "S" Then
                                                ' When protest is on, this 2-digit slot carries the
                                                ' protest day count in place of the configured
                                                ' second instruction. For example, 5 days is written
                                                ' as 05.
                                                sw.Write(Format(CDbl(nr_dias_protesto), "00"))
                                            Else
                                                If IsNumeric(rs_dados.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                                    sw.Write(Format(CDbl(rs_dados.Fields("CD_SEGUNDA_INSTRUCAO").Value), "00"))
                                                Else
                                                    sw.Write("00")
                                                End If
                                            End If
                                            'Segunda Instrução (vide obs *2 e *3)  166 a 167 N Instrução 2
                                            sw.Write(Format(.Fields("VL_SALDO").Value * CDbl(pr_juros), "0000000000000"))

                                            'Juros de 1 dia 168 a 180 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Format(0, "000000"))
                                            'Desconto até 190 a 195 N Desconto – Formato: DDMMAA

                                            sw.Write(Format(0, "0000000000000"))
                                            'Valor do Desconto - ABATIMENTOS  196 a 208 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Space(13))
                                            'Valor IOF  209 a 221 N Formato: 999999999999V99 (S/ Ponto decimal)
                                            sw.Write(Format(0, "0000000000000"))
                                            'Valor Abatimento a ser concedido ou cancelado
                                            'CASO OCORRÊNCIA 04
                                            ''Preencher com zeros nas demais ocorrências

                                        End If

                                        '***********************************************************************************************
                                        'Pessoa 222 a 223 N Código: 01-CPF 02-CNPJ
                                        'Nome do Pagador 233 a 262 A Nome do Pagador -
                                        'Endereço do Pagador 237 a 276 A Endereço do Pagador -
                                        'Primeira Mensagem 263 a 272 X Mensagem-01
                                        'CEP do Pagador 273 a 277 N CEP do Pagador -
                                        'Sufixo do CEP do Pagador 258 a 260 N Sufixo do CEP do Pagador  -
                                        'Segunda Mensagem 401 a 440 A Mensagem-03
                                        'Número da Parcela 441 a 446 N Número da Parcela de X Referência-05 
                                        'Número de Parcelas no Plano  447 a 452 N Número total de parcelas de X Referência-06 
                                        '***********************************************************************************************

                                        Dim DS__CPFCNPJ As String

                                        ' Dots, slash and hyphen are stripped so only the digits
                                        ' are counted and written.
                                        DS__CPFCNPJ = Replace(.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                        DS__CPFCNPJ = Replace(DS__CPFCNPJ, "/", "")
                                        DS__CPFCNPJ = Replace(DS__CPFCNPJ, "-", "")
                                        ' Fourteen digits after stripping means a CNPJ and gives
                                        ' code 02. Any other length is sent as a CPF with code 01.
                                        If Len(DS__CPFCNPJ) = 14 Then
                                            'Pessoa 222 a 223 N Código: “01” CPF: “02” CNPJ
                                            sw.Write("02")
                                        Else
                                            'Pessoa 222 a 223 N Código: “01” CPF: “02” CNPJ
                                            sw.Write("01")
                                        End If

                                        ds_Endereco = ""
                                        'Ocorrência: 335 a 336 N 05: Entrada Rejeitada
                                        If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                                ' The billing address is used whenever its street is
                                                ' not null. Its number, letter, complement and
                                                ' district are appended only when present.
                                                ds_Endereco = .Fields("DS_ENDERECO_COBRANCA").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("NR_NUMERO_COBRANCA").Value) Then
                                                ds_Endereco &= " " & .Fields("NR_NUMERO_COBRANCA").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_LETRA_COBRANCA").Value) Then
                                                ds_Endereco &= " " & .Fields("DS_LETRA_COBRANCA").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                                ds_Endereco &= " " & .Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                ds_Endereco &= " " & .Fields("DS_BAIRRO_COBRANCA").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                        Else

                                            ' When there is no billing street, the registration
                                            ' address is used, built the same way.
                                            If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then
                                                ds_Endereco = .Fields("DS_ENDERECO").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("NR_NUMERO").Value) Then
                                                ds_Endereco &= " " & .Fields("NR_NUMERO").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_LETRA").Value) Then
                                                ds_Endereco &= " " & .Fields("DS_LETRA").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then
                                                ds_Endereco &= " " & .Fields("DS_COMPLEMENTO").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then
                                                ds_Endereco &= " " & .Fields("DS_BAIRRO").Value.ToString().Trim().RemoveAcentos()
                                            End If

                                        End If

                                        ' The address is cut to 40 characters before being padded
                                        ' below.
                                        ds_Endereco = Strings.Left(Trim(ds_Endereco), 40)

                                        ' The billing city, CEP and UF are used together only when
                                        ' both city and CEP are present. Otherwise all three come
                                        ' from the registration address, so they always describe
                                        ' the same place.
                                        If Not IsDBNull(.Fields("DS_CIDADE_COBRANCA").Value) AndAlso _
                                           Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then

                                            ' Only the hyphen is removed. For example, 12345-678
                                            ' is written as 12345678.
                                            nr_cep = Replace(Trim(CStr(.Fields("NR_CEP_COBRANCA").Value)), "-", "")
                                            ds_Cidade = Strings.Left(Trim(CStr(.Fields("DS_CIDADE_COBRANCA").Value)).RemoveAcentos(), 15)
                                            ds_UF = CStr(.Fields("DS_UF_COBRANCA").Value)
                                        Else
                                            nr_cep = Replace(Trim(CStr(.Fields("NR_CEP").Value)), "-", "")
                                            ds_Cidade = Strings.Left(Trim(CStr(.Fields("DS_CIDADE").Value)).RemoveAcentos(), 15)
                                            ds_UF = CStr(.Fields("DS_UF").Value)
                                        End If

                                        'CNPJ
                                        DS__CPFCNPJ = DS__CPFCNPJ.PadLeft(14, "0"c)
                                        ' CPFs are left-padded with zeros to the same 14-character
                                        ' width as a CNPJ. For example, 11 digits get three
                                        ' leading zeros.
                                        sw.Write(DS__CPFCNPJ)

                                        ' The payer name is cut or right-padded to exactly 40
                                        ' characters.
                                        If Len(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos()) > 40 Then
                                            sw.Write(Mid(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos(), 1, 40))
                                        Else
                                            sw.Write(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos() & Space(40 - Len(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos())))
                                        End If

                                        ' The address is at most 40 characters here, so this field
                                        ' is always 52 wide with at least 12 trailing spaces.
                                        sw.Write(String.Format("{0,-52}", Mid(ds_Endereco, 1, 52)))

                                        sw.Write(nr_cep)

                                        'Segunda Mensagem 401 a 440 A Mensagem-03
                                        If Not IsDBNull(rs_dados.Fields("DS_SEGUNDA_INSTRUCAO").Value) Then
                                            ' A null instruction text still takes 60 blanks, so
                                            ' the sequence number below stays at the end of the
                                            ' record.
                                            sw.Write(String.Format("{0,-60}", Mid(CStr(rs_dados.Fields("DS_SEGUNDA_INSTRUCAO").Value), 1, 60)))
                                        Else
                                            sw.Write(Space(60))
                                        End If
                                        ' The running sequence closes each detail, and the
                                        ' trailer's number is one past the last detail.
                                        sw.Write(Format(nr_arquivo, "000000") & vbNewLine)

                                        nr_arquivo += 1

                                        .MoveNext()

                                    Loop

                                    Call .Close()
                                    rs_Remessa_Dados = Nothing

                                End If
                            End With


                            'Trailler '''''''''''''''''''''''''''''''''''

                            sw.Write("9")

                            ' The trailer is 1 + 393 + 6 = 400 characters, matching the header and
                            ' details.
                            sw.Write(Space(393))
                            sw.Write(Format(nr_arquivo, "000000") & vbNewLine)

                        End If

                    End With

                    Call rs_dados.Close()
                    rs_dados = Nothing

                    ' The writer is closed before the counter is advanced. Any exception up to
                    ' this point skips the UPDATE, leaving NR_REMESSA unchanged, so the same
                    ' number is reused on the next run.
                    sw.Close()

                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()

                    'Atualizar NR_REMESSA
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS " & _
                                    "SET NR_REMESSA = NR_REMESSA + 1 " & _
                                    "WHERE CD_CONVENIO = " & cd_convenio)

                    ' This runs only after the file is closed and the counter update has returned
                    ' without error.
                    Call Atualiza_Titulos_Gerados()


                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                    frm_Principal.st_Status.Text = "Pronto."

                Catch Excecao As Exception
                    ' Closing here releases the file handle. Whatever was written before the error
                    ' stays on disk under the chosen name.
                    sw.Close()

                    Fechar_Recordset(rs_Remessa_Dados)
                    Fechar_Recordset(rs_dados)

                    Call Trata_Erros(Excecao.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

                End Try

            End If

        End If

    End Sub

End Class
