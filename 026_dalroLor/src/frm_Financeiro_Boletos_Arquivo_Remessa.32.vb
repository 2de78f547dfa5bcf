' Builds a fixed-width remittance file of boleto records for bank code 104 and saves it where the
' user picks. It reads one settings row for the typed convênio and the titles staged for the
' current user, then writes a header, one detail line per title and a trailer through a single
' ASCII StreamWriter. A shared counter, ln_Qt_Registros, numbers every line in order from the
' header onward. The header carries the stored remittance number plus one. Only after the file is
' closed does the code advance that stored number and call Atualiza_Titulos_Gerados, so a run that
' fails midway leaves the counter unchanged.
Imports ADODB
Imports System.Data.SqlClient
Imports System.IO
Imports nMivorio.Tools
Imports jalneMex
Imports System.Text

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs a numeric convênio code in txt_Convenio, an open CnBanco connection and rows already
    ''' staged for Codigo_Usuario. The user sees a save dialog, and cancelling it ends the method
    ''' without touching the database.
    ''' </summary>
    Private Sub Gera_Arquivo_Caixa()
        Dim rst_Titulos As Recordset = New Recordset
        Dim ds_rst_Titulos As String
        Dim rst_Titulos_Remessa As Recordset = New Recordset
        Dim rst_Alerta As Recordset = New Recordset
        Dim dialog_Salva_Arquivo As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        ' Starts at 1 because the header is record 000001. Each record's sequence number is
        ' written and then the counter is bumped, so at the trailer it equals the total line count
        ' including the trailer.
        Dim ln_Qt_Registros As Integer = 1
        ' These strings are refilled at the top of each loop pass with either the entity's own
        ' value or the convênio default, so one title's value never carries over to the next.
        Dim ds_PR_JUROS_BOLETO As String = ""
        Dim ds_PR_MULTA_BOLETO As String = ""
        Dim ln_PR_JUROS_BOLETO_ENTIDADE As String = ""
        Dim ln_NR_DIAS_PROTESTO As String = ""
        Dim ds_NR_DIAS_PROTESTOS As String = ""
        Dim ln_NR_DIAS_DESCONTO_BOLETO As String = ""
        ' The address parts are reassigned for every title further down, and street and district
        ' are cleared first so a missing column yields blank text rather than the previous title's
        ' value.
        Dim ds_Endereco As String = ""
        Dim ds_Bairro As String = ""
        Dim nr_Cep As String = ""
        Dim ds_Cidade As String = ""
        Dim ds_UF As String = ""
        ' The text box is converted to Long here, before the Try block. The same number is then
        ' concatenated into the SQL filters and the final UPDATE.
        Dim ln_Convenio As Long = txt_Convenio.Text
        ' This context object is filled from the main form's session fields and connections, and
        ' Boleto is built around it.
        Dim BoletoBb = New Conexao With {
            .Ds_Usuario = frm_Principal.st_Usuario.Text,
            .Ds_Periodo = frm_Principal.st_Periodo.Text,
            .Ds_UF = frm_Principal.st_UF.Text,
            .st_Status_Principal = frm_Principal.st_Status,
            .Tag_Exportacao = "",
            .frm_Pai_Principal = frm_Principal,
            .CnBanco_Principal = CnBanco,
            .CnBanco_Log_Principal = CnBanco_Log,
            .X_Database_Log_Principal = X_Database_Log,
            .Codigo_Empresa_Principal = Codigo_Empresa,
            .Codigo_Filial_Principal = Codigo_Filial,
            .Codigo_Usuario_Principal = Codigo_Usuario,
            .ErrorProvider_Principal = frm_Principal.ErrorProvider,
            .img_Menus_Principal = frm_Principal.img_Menus,
            .sta_Menu_Principal = frm_Principal.sta_Menu,
            .Loading_Principal = frm_Principal.Loading,
            .User_DB_Principal = User_DB,
            .Senha_DB_Principal = Senha_DB,
            .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio,
            .Ds_Server_Name_Principal = Ds_ServerName_Relatorio,
            .frm_Chamou_Principal = frm_Chamou
        }
        ' In this method Boleto is used only for CN_DV, which produces the check digits appended
        ' to convênio and nosso número blocks.
        Dim Boleto As New Boleto(BoletoBb)

        ' Makes sure the default Remessas folder under the application directory exists, since it
        ' becomes the dialog's starting folder when no path is configured.
        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        dialog_Salva_Arquivo.Title = "Arquivo Texto"
        ' The suggested name is CB plus the two-digit day, the two-digit month and 01.REM. On the
        ' 7th of March, for example, this gives CB070301.REM.
        dialog_Salva_Arquivo.FileName = "CB" & Format(DatePart("d", Now), "00") & Format(DatePart("M", Now), "00") & "01.REM"
        dialog_Salva_Arquivo.Filter = "Texto (*.txt) |*.txt"
        ' Reads the folder configured for this convênio in DS_CAMINHO_REMESSA. A blank result
        ' falls back to the application's Remessas folder.
        Dim ds_Camninho As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                         Me.Name,
                                                         "DS_CAMINHO_REMESSA",
                                                         "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                         "CD_CONVENIO = " & ln_Convenio,
                                                         "",
                                                         "")
        ' A configured folder that does not exist yet is created, so the dialog can open inside
        ' it.
        If Trim(ds_Camninho) <> "" Then
            If Not System.IO.Directory.Exists(ds_Camninho) Then
                System.IO.Directory.CreateDirectory(ds_Camninho)
            End If
            dialog_Salva_Arquivo.InitialDirectory = ds_Camninho
        Else
            dialog_Salva_Arquivo.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If
        ' All writing happens only when the user confirms with OK and a non-blank file name.
        If dialog_Salva_Arquivo.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Trim(dialog_Salva_Arquivo.FileName) <> "" Then
                ' Opening with append False overwrites any existing file. ASCII encoding cannot
                ' hold accented letters, which is why names, cities and addresses go through
                ' RemoveAcentos before they are written.
                Dim mostrador_Remessa As New System.IO.StreamWriter(dialog_Salva_Arquivo.FileName, False, System.Text.Encoding.ASCII)
                Try
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    ' DoEvents lets the status bar repaint before the queries run on the UI
                    ' thread.
                    Application.DoEvents()

                    With rst_Titulos
                        ' A client-side cursor makes RecordCount return the real row count, and
                        ' the empty check below depends on that.
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The settings come from the first row of this view: layout version,
                        ' agency, operation, carteira, default rates, instructions and the stored
                        ' NR_REMESSA.
                        ds_rst_Titulos = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & ln_Convenio

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Titulos, ds_rst_Titulos)
                        ' The query variable is cleared so it can be reused for the staged-titles
                        ' query.
                        ds_rst_Titulos = String.Empty

                        ' When the convênio has no row, the file already created by the writer is
                        ' closed empty, and NR_REMESSA is not advanced.
                        If .RecordCount = 0 Then
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            mostrador_Remessa.Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub

                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                            Application.DoEvents()


                            ' The header opens with 26 fixed characters: "01", "REMESSA", "01",
                            ' "COBRANCA" and seven spaces.
                            mostrador_Remessa.Write("01" &                                             ''1  após 2 campo tamanho 02
                                                   "REMESSA" &                                         '2  Identificação do Tipo de Registro 8 Caracteres Nº. Controle Empresa
                                                   "01" &                                              '3
                                                   "COBRANCA" &
                                                   "       ")

                            ' Inside this With block, !FIELD means rst_Titulos. Layout 007 writes
                            ' the 4-digit agency, the 7-digit convênio and 9 spaces (20
                            ' characters). Any other layout writes agency, operation, 8-digit
                            ' convênio and a check digit plus 4 spaces, which also reaches 20 when
                            ' CN_DV returns one character.
                            If rst_Titulos!NR_VERSAO_LAYOUT = "007" Then
                                mostrador_Remessa.Write(Format(CDbl(!NR_AGENCIA), "0000") &        '7 Agencia
                                                        Format(CDbl(!NR_CONVENIO), "0000000") &    '5
                                                        Space(9))                                  '4 Complemento do Registro Espaços
                            Else
                                ' The check digit is computed by CN_DV over the same 15 digits
                                ' just written (4 agency, 3 operation, 8 convênio), passing bank
                                ' "104" and 9.
                                mostrador_Remessa.Write(Format(CDbl(!NR_AGENCIA), "0000") &        '5
                                                        Format(CDbl(!CD_OPERACAO), "000") &        '6
                                                        Format(CDbl(!NR_CONVENIO), "00000000") &   '5
                                                        Boleto.CN_DV(Format(CDbl(rst_Titulos!NR_AGENCIA), "0000") &
                                                        Format(CDbl(rst_Titulos!CD_OPERACAO), "000") &
                                                        Format(CDbl(rst_Titulos!NR_CONVENIO), "00000000"), "104", False, 9))
                                mostrador_Remessa.Write(Space(4))
                            End If
                            ' The company name always takes exactly 30 columns. A 35-character
                            ' name is cut to its first 30, and a 20-character name gets 10
                            ' trailing spaces.
                            If Len(!DS_FILIAL) > 30 Then
                                mostrador_Remessa.Write(Mid(!DS_FILIAL, 1, 30))          '6 Nome da empresa
                            Else
                                mostrador_Remessa.Write(!DS_FILIAL & Space(30 - Len(!DS_FILIAL))) '6
                            End If
                            ' These pieces add 18 fixed characters: "104", "C", one space and the
                            ' 13-character bank name with its trailing space.
                            mostrador_Remessa.Write("104" &                                         '7 Código ECT CAIXA
                                            "C" &                                                   '8 Complemento CAIXA
                                            " " &                                                   '9 Complemento do registro
                                              "ECON FEDERAL ")                                      '10 Nome do Banco por extenso
                            ' The recording date comes from the server clock through
                            ' Busca_DataHora_Servidor, not the workstation, and is written as
                            ' ddMMyy.
                            mostrador_Remessa.Write(Format(Funcoes.Busca_DataHora_Servidor(1), "ddMMyy"))    '11 Data da gravação da fita

                            ' Both branches fill 289 columns: "007" plus 286 spaces, or 289
                            ' spaces. The remittance number therefore lands in the same place
                            ' whatever the layout.
                            If rst_Titulos!NR_VERSAO_LAYOUT = "007" Then
                                mostrador_Remessa.Write(rst_Titulos!NR_VERSAO_LAYOUT)                   '12
                                mostrador_Remessa.Write(Space(286))                                     '13 Complemento do registro branco
                            Else
                                mostrador_Remessa.Write(Space(289))                                     '12 Complemento do registro branco
                            End If

                            ' The header carries the stored counter plus one, so a stored 41 is
                            ' written as 00042. The matching UPDATE runs only after the file is
                            ' complete, so a failed run reuses 42 next time.
                            mostrador_Remessa.Write(Format(CDbl(!NR_REMESSA) + 1, "00000"))            '15 SEQUENCIAL DE REMESSA
                            ' With the 26 + 20 + 30 + 18 + 6 + 289 + 5 + 6 columns above, the
                            ' header is 400 characters before the line break, and its sequence is
                            ' 000001.
                            mostrador_Remessa.Write(Format(ln_Qt_Registros, "000000") & vbNewLine) '18 Nº. Sequencial do reg. no arquivo Sequênc
                            ln_Qt_Registros = ln_Qt_Registros + 1

                            'Nesta parte é preenchido detalhe do arquivo (Registro Tipo 1)
                            With rst_Titulos_Remessa
                                ' Inside this nested With, !FIELD refers to the staged title row.
                                ' Convênio settings are therefore always read through an explicit
                                ' rst_Titulos!.
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                ' The detail rows are the titles staged for the logged-in user in
                                ' the temporary table. The query filters by user only, not by
                                ' convênio.
                                ds_rst_Titulos = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Titulos_Remessa, ds_rst_Titulos)
                                ds_rst_Titulos = String.Empty

                                ' The company's tax number is taken from the first staged row only
                                ' and reused for every detail line. With no rows it stays empty.
                                Dim ds_NR_CPFCNPJ_EMPRESA As String = If(.RecordCount > 0, Replace(!NR_CPFCNPJ_EMPRESA, ".", ""), "")
                                ds_NR_CPFCNPJ_EMPRESA = Replace(ds_NR_CPFCNPJ_EMPRESA, "/", "")
                                ' Once dots, slashes and hyphens are stripped, a CNPJ such as
                                ' 11.222.333/0001-44 becomes 14 digits. An 11-digit CPF stays
                                ' shorter, and that length decides the inscription type written
                                ' below.
                                ds_NR_CPFCNPJ_EMPRESA = Replace(ds_NR_CPFCNPJ_EMPRESA, "-", "")

                                Dim ds_NR_CNPJ_CLIENTE As String = ""
                                If .RecordCount > 0 Then
                                    ' Each staged title produces exactly one detail line and
                                    ' consumes one sequence number.
                                    Do While Not .EOF
                                        ' A positive entity-specific rate wins over the convênio
                                        ' default. An entity rate of 0, for example, falls back to
                                        ' rst_Titulos!PR_MULTA_BOLETO.
                                        If CDbl(rst_Titulos_Remessa!PR_MULTA_BOLETO_ENTIDADE) > 0 Then 'Layout CAIXA
                                            ds_PR_MULTA_BOLETO = rst_Titulos_Remessa!PR_MULTA_BOLETO_ENTIDADE
                                        Else
                                            ds_PR_MULTA_BOLETO = rst_Titulos!PR_MULTA_BOLETO
                                        End If
                                        ' The interest rate follows the same override rule. The
                                        ' chosen rate multiplies VL_SALDO in the detail line.
                                        If CDbl(rst_Titulos_Remessa!PR_JUROS_BOLETO_ENTIDADE) > 0 Then 'Layout CAIXA
                                            ds_PR_JUROS_BOLETO = rst_Titulos_Remessa!PR_JUROS_BOLETO_ENTIDADE
                                        Else
                                            ds_PR_JUROS_BOLETO = rst_Titulos!PR_JUROS_BOLETO
                                        End If
                                        ' The protest-day count is kept in
                                        ' ln_PR_JUROS_BOLETO_ENTIDADE and written later as two
                                        ' digits near the end of the line. A positive entity value
                                        ' overrides the convênio's NR_DIAS_PROTESTO.
                                        If CDbl(rst_Titulos_Remessa!NR_DIAS_PROTESTO_ENTIDADE) > 0 Then ''Layout Caixa
                                            ln_PR_JUROS_BOLETO_ENTIDADE = rst_Titulos_Remessa!NR_DIAS_PROTESTO_ENTIDADE
                                        Else
                                            ln_PR_JUROS_BOLETO_ENTIDADE = rst_Titulos!NR_DIAS_PROTESTO
                                        End If
                                        If CDbl(rst_Titulos_Remessa!NR_DIAS_DESCONTO_BOLETO) > 0 Then 'Layout CAIXA
                                            ln_NR_DIAS_DESCONTO_BOLETO = rst_Titulos_Remessa!NR_DIAS_DESCONTO_BOLETO
                                        Else
                                            ln_NR_DIAS_DESCONTO_BOLETO = rst_Titulos!NR_DIAS_DESCONTO_BOLETO
                                        End If
                                        'Escreve Detalhe do Arquivo
                                        If !X_GERAR_OCORRENCIA_BAIXA = "1" Or !X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO = "1" Then
                                            ' This branch handles titles flagged for write-off or
                                            ' a due-date change. It writes the occurrence code,
                                            ' the nosso número and the value, and fills most other
                                            ' fields with zeros or spaces.
                                            mostrador_Remessa.Write("1")                                            'Registro Identificador Pos 001
                                            ' Exactly 14 digits means a CNPJ and type 02. Any
                                            ' other length, an empty string included, is written
                                            ' as type 01.
                                            If Len(ds_NR_CPFCNPJ_EMPRESA) = 14 Then
                                                mostrador_Remessa.Write("02")                                           'Tipo Inscrição Empresa Pos 002-003
                                            Else
                                                mostrador_Remessa.Write("01")                                           'Tipo Inscrição Empresa Pos 002-003
                                            End If
                                            ' Left zero-padding keeps the field at 14, so
                                            ' 12345678901 becomes 00012345678901. PadLeft does not
                                            ' cut a longer value.
                                            mostrador_Remessa.Write(ds_NR_CPFCNPJ_EMPRESA.PadLeft(14, "0"c))         'Nº. Inscrição Empresa Pos 004-017
                                            ' Only the agency is real here. The operation,
                                            ' convênio, check digit and control fields that follow
                                            ' are fixed zeros and spaces.
                                            mostrador_Remessa.Write(Format(CDbl(rst_Titulos!NR_AGENCIA), "0000"))   'Pos 018-041
                                            mostrador_Remessa.Write("000")
                                            mostrador_Remessa.Write("00000000")
                                            mostrador_Remessa.Write("0")
                                            mostrador_Remessa.Write(Space(2))
                                            mostrador_Remessa.Write("00")
                                            mostrador_Remessa.Write("  000000000000" & Space(11))
                                            ' The two-digit carteira text is compared numerically
                                            ' with 12 and 11. Carteira 12 writes "9" plus the
                                            ' 9-digit nosso número plus a CN_DV check digit.
                                            ' Carteira 11 writes the 10-digit number plus "0". Any
                                            ' other carteira writes "82" plus 8 digits plus a
                                            ' check digit. For nosso número 1234, carteira 12
                                            ' gives 9000001234 followed by its digit.
                                            If Format(CDbl(rst_Titulos!NR_CARTEIRA), "00") = 12 Then
                                                mostrador_Remessa.Write("9" & Format(CDbl(!NR_NOSSO_NUMERO), "000000000") & Boleto.CN_DV("9" & Format(CDbl(!NR_NOSSO_NUMERO), "000000000"), "104", False, 9))     'Numero do Boleto DV E Carteira - Modalidade 1 com Registro
                                            ElseIf Format(CDbl(rst_Titulos!NR_CARTEIRA), "00") = 11 Then
                                                mostrador_Remessa.Write(Format(CDbl(!NR_NOSSO_NUMERO), "0000000000") & "0")
                                            Else
                                                mostrador_Remessa.Write("82" & Format(CDbl(!NR_NOSSO_NUMERO), "00000000") & Boleto.CN_DV("82" & Format(CDbl(!NR_NOSSO_NUMERO), "00000000"), "104", False, 9))
                                            End If
                                            mostrador_Remessa.Write(Space(3))
                                            mostrador_Remessa.Write(Space(30))
                                            mostrador_Remessa.Write(Format(CDbl(rst_Titulos!NR_CARTEIRA), "00"))             'Carteira pos 108-109
                                            ' The "1"/"0" write-off flag is converted to Boolean
                                            ' and passed with the title's NR_CONVENIO.
                                            ' GetCodigoOcorrencia returns the two-character
                                            ' occurrence code.
                                            mostrador_Remessa.Write(Me.GetCodigoOcorrencia(CBool(!X_GERAR_OCORRENCIA_BAIXA), !NR_CONVENIO)) 'Pos 110-111
                                            mostrador_Remessa.Write("0000000000")                 'Pos 112-121
                                            ' A new due date is sent only for a date change
                                            ' without write-off. When both flags are "1",
                                            ' write-off wins and the date field is zeros.
                                            If !X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO = "1" AndAlso !X_GERAR_OCORRENCIA_BAIXA = "0" Then
                                                mostrador_Remessa.Write(Format(CDate(!DT_VENCIMENTO), "ddMMyy"))                         'Pos 122-127
                                            Else
                                                mostrador_Remessa.Write("000000")
                                            End If
                                            ' Amounts are written in cents and truncated by Int,
                                            ' so 150.75 becomes 0000000015075. A write-off sends
                                            ' the original parcel value, while a date change sends
                                            ' the current balance.
                                            If !X_GERAR_OCORRENCIA_BAIXA = "1" Then
                                                mostrador_Remessa.Write(Format(Int(!VL_PARCELA * 100), "0000000000000"))          'Pos 128-140
                                            Else
                                                mostrador_Remessa.Write(Format(Int(!VL_SALDO * 100), "0000000000000"))          'Pos 128-140
                                            End If

                                            ' The remaining fields of the instruction branch up to
                                            ' the payer block are fixed zero or space filler.
                                            mostrador_Remessa.Write("000")                        'Pos 141-143
                                            mostrador_Remessa.Write("00000")                      'Pos 144-148
                                            mostrador_Remessa.Write("00")                         'Pos 149-150
                                            mostrador_Remessa.Write(Space(1))                     'Pos 151
                                            mostrador_Remessa.Write("000000")                     'Pos 152-157
                                            mostrador_Remessa.Write("00")                         'Pos 158-159
                                            mostrador_Remessa.Write("00")                         'Pos 160-161
                                            mostrador_Remessa.Write("0000000000000")              'Pos 162-174
                                            mostrador_Remessa.Write("000000")                     'Pos 175-180
                                            mostrador_Remessa.Write("0000000000000")              'Pos 181-193
                                            mostrador_Remessa.Write("0000000000000")              'Pos 194-206
                                            mostrador_Remessa.Write("0000000000000")              'Pos 207-219
                                        Else
                                            ' This branch registers a new title, carrying
                                            ' carteira, command, document, due date, balance,
                                            ' species, instructions and interest.
                                            mostrador_Remessa.Write("1")                                            'Registro Identificador Pos 001
                                            If Len(ds_NR_CPFCNPJ_EMPRESA) = 14 Then
                                                mostrador_Remessa.Write("02")                                       'Tipo Inscrição Empresa Pos 002-003
                                            Else
                                                mostrador_Remessa.Write("01")                                       'Tipo Inscrição Empresa Pos 002-003
                                            End If
                                            mostrador_Remessa.Write(ds_NR_CPFCNPJ_EMPRESA.PadLeft(14, "0"c))         'Nº. Inscrição Empresa Pos 004-017
                                            ' Layout 007 writes "000", the 7-digit convênio and
                                            ' the bank-issues flag twice: "11" when
                                            ' X_BANCO_EMITE_BOLETO is true and "22" otherwise.
                                            ' Other layouts repeat the header's agency, operation,
                                            ' convênio and check digit, followed by two spaces.
                                            If rst_Titulos!NR_VERSAO_LAYOUT = "007" Then                            'Sem nº de convenio na versão 007
                                                mostrador_Remessa.Write("000" &                                     'Pos 018-020
                                                                    Format(CDbl(rst_Titulos!NR_CONVENIO), "0000000") & 'Pos 021-027
                                                                    IIf(rst_Titulos!X_BANCO_EMITE_BOLETO, "1", "2") & IIf(rst_Titulos!X_BANCO_EMITE_BOLETO, "1", "2"))
                                            Else                                                                    'Tirei o nosso número e coloquei brancos, Pos 21-36
                                                mostrador_Remessa.Write(Format(CDbl(rst_Titulos!NR_AGENCIA), "0000") &         'Pos 018-021
                                                                    Format(CDbl(rst_Titulos!CD_OPERACAO), "000") &         'Pos 021-024
                                                                    Format(CDbl(rst_Titulos!NR_CONVENIO), "00000000") &    'Pos 024-031
                                                                    Boleto.CN_DV(Format(CDbl(rst_Titulos!NR_AGENCIA), "0000") &    'Pos 018-021
                                                                                 Format(CDbl(rst_Titulos!CD_OPERACAO), "000") &    'Pos 021-024
                                                                                 Format(CDbl(rst_Titulos!NR_CONVENIO), "00000000"), "104", False, 9)) 'Pos 024-032
                                                mostrador_Remessa.Write(Space(2))
                                            End If
                                            ' A numeric permanence-commission code is written as
                                            ' two digits. A null or non-numeric value is replaced
                                            ' by "51".
                                            If IsNumeric(rst_Titulos!NR_CODIGO_COMISSAO_PERMANENCIA) Then
                                                mostrador_Remessa.Write(Format(CDbl(rst_Titulos!NR_CODIGO_COMISSAO_PERMANENCIA), "00"))      'Pos 32-33(m4) / Pos 37-38(V7)
                                            Else
                                                mostrador_Remessa.Write("51")
                                            End If
                                            ' The company control field is "CR" plus the 6-digit
                                            ' launch code and the 6-digit parcel, so launch 345,
                                            ' parcel 2 gives CR000345000002. It is then padded
                                            ' with 11 zeros on layout 007 or 11 spaces otherwise.
                                            If rst_Titulos!NR_VERSAO_LAYOUT = "007" Then
                                                mostrador_Remessa.Write("CR" &
                                                                        Format(CDbl(!CD_LANCAMENTO), "000000") &     'Pos 39-44
                                                                        Format(CDbl(!NR_PARCELA), "000000") &        'Pos 45-50
                                                                        "00000000000")
                                            Else
                                                mostrador_Remessa.Write("CR" &
                                                                        Format(CDbl(!CD_LANCAMENTO), "000000") &     'Pos 35-40
                                                                        Format(CDbl(!NR_PARCELA), "000000") &        'Pos 41-46
                                                                        Space(11))
                                            End If
                                            ' The nosso número follows the same carteira rules as
                                            ' the instruction branch, except for carteira 11 on
                                            ' layout 007.
                                            If Format(CDbl(rst_Titulos!NR_CARTEIRA), "00") = 12 Then
                                                mostrador_Remessa.Write("9" & Format(CDbl(!NR_NOSSO_NUMERO), "000000000") & Boleto.CN_DV("9" & Format(CDbl(!NR_NOSSO_NUMERO), "000000000"), "104", False, 9))     'Numero do Boleto DV E Carteira - Modalidade 1 com Registro
                                            ElseIf Format(CDbl(rst_Titulos!NR_CARTEIRA), "00") = 11 Then
                                                ' On layout 007, carteira 11 writes 17 zeros when
                                                ' the bank issues the boleto, and otherwise the
                                                ' nosso número zero-padded to 17 digits with no
                                                ' check digit.
                                                If rst_Titulos!NR_VERSAO_LAYOUT = "007" Then
                                                    If rst_Titulos!X_BANCO_EMITE_BOLETO Then
                                                        mostrador_Remessa.Write("00000000000000000")
                                                    Else
                                                        mostrador_Remessa.Write(Format(CDbl(!NR_NOSSO_NUMERO), "00000000000000000"))     'Despreza o digito e
                                                    End If
                                                Else
                                                    mostrador_Remessa.Write(Format(CDbl(!NR_NOSSO_NUMERO), "0000000000") & "0")
                                                End If
                                            Else
                                                mostrador_Remessa.Write("82" & Format(CDbl(!NR_NOSSO_NUMERO), "00000000") & Boleto.CN_DV("82" & Format(CDbl(!NR_NOSSO_NUMERO), "00000000"), "104", False, 9))
                                            End If
                                            mostrador_Remessa.Write(Space(3))         'Pos 72-74
                                            mostrador_Remessa.Write(Space(30))          'Pos 75-104

                                            ' On layout 007, carteira 11 is reported as "01", and
                                            ' every other carteira as its own two-digit number.
                                            If rst_Titulos!NR_VERSAO_LAYOUT = "007" Then
                                                If CDbl(rst_Titulos!NR_CARTEIRA) = 11 Then
                                                    mostrador_Remessa.Write("01")           'Pos 106-107
                                                Else
                                                    mostrador_Remessa.Write(Format(CDbl(rst_Titulos!NR_CARTEIRA), "00"))          'Pos 106-107
                                                End If
                                            Else
                                                mostrador_Remessa.Write(Format(CDbl(rst_Titulos!NR_CARTEIRA), "00"))          'Pos 75-106
                                            End If
                                            mostrador_Remessa.Write(Format(CDbl(rst_Titulos!CD_COMANDO), "00"))           'Pos 107-109
                                            ' The document number takes 8 digits and the parcel 2,
                                            ' so document 98765, parcel 3 gives 0009876503. A
                                            ' parcel above 99 produces three digits and shifts
                                            ' every later column.
                                            mostrador_Remessa.Write(Format(CDbl(!NR_DOCUMENTO), "00000000") & Format(CDbl(!NR_PARCELA), "00"))    'Pos 110-119
                                            mostrador_Remessa.Write(Format(CDate(!DT_VENCIMENTO), "ddMMyy"))   'Pos 120-125
                                            ' The balance is written in cents and truncated by
                                            ' Int, as in the instruction branch.
                                            mostrador_Remessa.Write(Format(Int(!VL_SALDO * 100), "0000000000000"))
                                            ' The bank code is followed by a fixed zero-filled
                                            ' agency field.
                                            mostrador_Remessa.Write("104")
                                            mostrador_Remessa.Write("00000")                                               'Pos 132-136
                                            mostrador_Remessa.Write(Format(CDbl(rst_Titulos!CD_ESPECIE), "00"))            'Pos 137-138
                                            ' DS_ACEITE is written as stored, without padding, so
                                            ' its stored length sets this field's width.
                                            mostrador_Remessa.Write(rst_Titulos!DS_ACEITE)                                 'Pos 139-139
                                            ' The emission date is written as ddMMyy.
                                            mostrador_Remessa.Write(Format(!DT_EMISSAO, "ddMMyy"))                         'Pos 151-156

                                            'Na Modalidade 01, 02, ou 08 O campo "PRIMEIRA_INSTRUCAO" está sendo Usado como TIPO DE
                                            'DESCONTO.
                                            'O Campo "DIAS" está sendo usado com o código de Desconto.
                                            '1.Valor Fixo Ate a Data Informada
                                            '2.Percentual Ate a Data Informada
                                            If IsNumeric(rst_Titulos!CD_PRIMEIRA_INSTRUCAO) Then
                                                ' A numeric first instruction is written as two
                                                ' digits. A null or text value becomes "00".
                                                mostrador_Remessa.Write(Format(CDbl(rst_Titulos!CD_PRIMEIRA_INSTRUCAO), "00"))         'Pos 157-158
                                            Else
                                                mostrador_Remessa.Write("00")
                                            End If

                                            '4.Isenção das instruções acima - [CONSTAR NO DETALHE O CODIGO = 00]
                                            If IsNumeric(rst_Titulos!CD_PRIMEIRA_INSTRUCAO) Then
                                                ' The second instruction slot is used only when the
                                                ' first is not numeric. With no first instruction
                                                ' and a second of 6, the pair is written as 00 then
                                                ' 06.
                                                mostrador_Remessa.Write("00")                                           'Pos 159-160
                                            Else
                                                If IsNumeric(rst_Titulos!CD_SEGUNDA_INSTRUCAO) Then
                                                    mostrador_Remessa.Write(Format(CDbl(rst_Titulos!CD_SEGUNDA_INSTRUCAO), "00")) 'Pos 159-160
                                                Else
                                                    mostrador_Remessa.Write("00")
                                                End If
                                            End If

                                            ' The balance times the chosen interest rate is
                                            ' formatted with no decimal places, so the product is
                                            ' rounded to a whole number. A balance of 200 and a
                                            ' rate of 2 give 0000000000400.
                                            mostrador_Remessa.Write(Format(!VL_SALDO * CDbl(ds_PR_JUROS_BOLETO), "0000000000000")) 'Pos 161(m4)  Pos 220-231(m7) Percentual de Desconto
                                            ' The fixed zero fields after the interest amount keep
                                            ' the remaining columns of this branch aligned up to
                                            ' the payer block.
                                            mostrador_Remessa.Write("000000")                                                               'Pos 175-180
                                            mostrador_Remessa.Write("0000000000000")                                                        'Pos 181-193
                                            mostrador_Remessa.Write("0000000000000")                                                        'Pos 194-206
                                            mostrador_Remessa.Write("0000000000000")                                                        'Pos 207-219
                                        End If
                                        ' From here both branches share the payer block. The
                                        ' client's document is stripped of punctuation, and its
                                        ' digit count picks type 02 for 14 digits or 01 otherwise.
                                        ds_NR_CNPJ_CLIENTE = Replace(!NR_CPFCNPJ_CLIENTE, ".", "")
                                        ds_NR_CNPJ_CLIENTE = Replace(ds_NR_CNPJ_CLIENTE, "/", "")
                                        ds_NR_CNPJ_CLIENTE = Replace(ds_NR_CNPJ_CLIENTE, "-", "")
                                        If Len(ds_NR_CNPJ_CLIENTE) = 14 Then
                                            mostrador_Remessa.Write("02")                                           'Tipo Inscrição Empresa Pos 220-221
                                        Else
                                            mostrador_Remessa.Write("01")                                           'Tipo Inscrição Empresa Pos 220-221
                                        End If
                                        ds_Endereco = ""
                                        ds_Bairro = ""
                                        ' When a billing street exists, the billing street,
                                        ' number, letter and complement form the address and the
                                        ' billing district fills ds_Bairro. Otherwise the main
                                        ' address is used, and the main district is appended to
                                        ' the street as well as kept separately. For example, "Rua
                                        ' A", 10, no letter and "Apto 2" give "Rua A 10 Apto 2".
                                        If Not IsDBNull(!DS_ENDERECO_COBRANCA) Then
                                            If Not IsDBNull(!DS_ENDERECO_COBRANCA) Then
                                                ds_Endereco = !DS_ENDERECO_COBRANCA.ToString.Trim.RemoveAcentos()
                                            End If
                                            If Not IsDBNull(!NR_NUMERO_COBRANCA) Then
                                                ds_Endereco = ds_Endereco & " " & !NR_NUMERO_COBRANCA
                                            End If
                                            If Not IsDBNull(!DS_LETRA_COBRANCA) Then
                                                ds_Endereco = ds_Endereco & " " & !DS_LETRA_COBRANCA
                                            End If
                                            If Not IsDBNull(!DS_COMPLEMENTO_COBRANCA) Then
                                                ds_Endereco = ds_Endereco & " " & !DS_COMPLEMENTO_COBRANCA.ToString.Trim.RemoveAcentos()
                                            End If
                                            If Not IsDBNull(!DS_BAIRRO_COBRANCA) Then
                                                ds_Bairro = !DS_BAIRRO_COBRANCA.ToString.Trim.RemoveAcentos()
                                            End If
                                        Else
                                            If Not IsDBNull(!DS_ENDERECO) Then
                                                ds_Endereco = !DS_ENDERECO.ToString.Trim.RemoveAcentos()
                                            End If
                                            If Not IsDBNull(!NR_NUMERO) Then
                                                ds_Endereco = ds_Endereco & " " & !NR_NUMERO
                                            End If
                                            If Not IsDBNull(!DS_LETRA) Then
                                                ds_Endereco = ds_Endereco & " " & !DS_LETRA
                                            End If
                                            If Not IsDBNull(!DS_COMPLEMENTO) Then
                                                ds_Endereco = ds_Endereco & " " & !DS_COMPLEMENTO.ToString.Trim.RemoveAcentos()
                                            End If
                                            If Not IsDBNull(!DS_BAIRRO) Then
                                                ds_Endereco = ds_Endereco & " " & !DS_BAIRRO.ToString.Trim.RemoveAcentos()
                                            End If
                                            If Not IsDBNull(!DS_BAIRRO) Then
                                                ds_Bairro = !DS_BAIRRO.ToString.Trim.RemoveAcentos()
                                            End If
                                        End If
                                        ' The joined address is trimmed and cut to 40 characters
                                        ' before it is padded.
                                        ds_Endereco = Strings.Left(Trim(ds_Endereco), 40)
                                        ' City, CEP and state come from the billing columns only
                                        ' when both billing city and billing CEP are filled. This
                                        ' choice is independent of the street choice above, so a
                                        ' row can mix a billing street with the main city.
                                        If Not IsDBNull(!DS_CIDADE_COBRANCA) AndAlso Not IsDBNull(!NR_CEP_COBRANCA) Then
                                            ' Hyphens and dots are removed from the CEP, so
                                            ' 12.345-678 becomes 12345678.
                                            nr_Cep = Replace(Trim(!NR_CEP_COBRANCA), "-", "")
                                            nr_Cep = Replace(nr_Cep, ".", "")
                                            ' The city is stripped of accents and cut to 15
                                            ' characters here, and padded to 15 when written.
                                            ds_Cidade = Strings.Left(Trim(!DS_CIDADE_COBRANCA).RemoveAcentos(), 15)
                                            ds_UF = !DS_UF_COBRANCA
                                        Else
                                            nr_Cep = Replace(Trim(!NR_CEP), "-", "")
                                            nr_Cep = Replace(nr_Cep, ".", "")
                                            ds_Cidade = Strings.Left(Trim(!DS_CIDADE).RemoveAcentos(), 15)
                                            ds_UF = !DS_UF
                                        End If
                                        ' The client document is zero-padded on the left to 14
                                        ' digits, like the company's.
                                        ds_NR_CNPJ_CLIENTE = ds_NR_CNPJ_CLIENTE.PadLeft(14, "0"c)
                                        mostrador_Remessa.Write(ds_NR_CNPJ_CLIENTE)                                                             'Pos 222-235
                                        ' The payer name always takes 40 columns, cut when longer
                                        ' and space-padded when shorter.
                                        If Len(!DS_ENTIDADE) > 40 Then
                                            mostrador_Remessa.Write(Mid(!DS_ENTIDADE.ToString.Trim.RemoveAcentos(), 1, 40)) 'Pos 44-83
                                        Else
                                            mostrador_Remessa.Write(!DS_ENTIDADE.ToString.Trim.RemoveAcentos() & Space(40 - Len(!DS_ENTIDADE.ToString.Trim.RemoveAcentos()))) 'Pos 44-83
                                        End If
                                        ' The format {0,-40} left-aligns and pads to 40, and
                                        ' {0,-12} does the same for the district at 12, so short
                                        ' values never shift the columns.
                                        mostrador_Remessa.Write(String.Format("{0,-40}", Mid(ds_Endereco, 1, 40))) 'Pos 84-123
                                        mostrador_Remessa.Write(String.Format("{0,-12}", Mid(ds_Bairro, 1, 12))) 'Pos 124-135
                                        ' The CEP is written as cleaned, without padding, so it
                                        ' fills its 8 columns only when all 8 digits are stored.
                                        mostrador_Remessa.Write(nr_Cep) 'Pos 136-143
                                        If Len(ds_Cidade) > 15 Then
                                            mostrador_Remessa.Write(Mid(ds_Cidade, 1, 15))                     'Pos 144-158
                                        Else
                                            mostrador_Remessa.Write(ds_Cidade & Space(15 - Len(ds_Cidade)))  'Pos 144-158
                                        End If
                                        ' The state code is written as stored.
                                        mostrador_Remessa.Write(ds_UF)                                                                         'Pos 159-160
                                        ' The fine date is the day after the due date, so a due
                                        ' date on the last day of a month yields the first day of
                                        ' the next.
                                        mostrador_Remessa.Write(Format(CDate(!DT_VENCIMENTO).AddDays(1), "ddMMyy"))   'Pos 161(m4)  Pos 198-2013(m7)
                                        ' The balance times the chosen fine rate is rounded to a
                                        ' whole number and written in 10 digits.
                                        mostrador_Remessa.Write(Format(!VL_SALDO * CDbl(ds_PR_MULTA_BOLETO), "0000000000")) ' Pos 213(m4)  Pos 218-230(m7) Multa a Ser Cobrara no dia seguinte ao Vencimento
                                        mostrador_Remessa.Write(Space(22))                                                          'Pos 224-245
                                        mostrador_Remessa.Write("00")                                                               'Pos 246-247
                                        ' The protest days chosen at the top of the loop are
                                        ' written here as two digits, so 5 becomes 05.
                                        mostrador_Remessa.Write(Format(CDbl(ln_PR_JUROS_BOLETO_ENTIDADE), "00"))                       'Pos 248-249
                                        mostrador_Remessa.Write("1")                                                                'Pos 250
                                        ' The first detail line is 000002 because the header
                                        ' already used 000001.
                                        mostrador_Remessa.Write(Format(ln_Qt_Registros, "000000") & vbNewLine)         'Pos 251-256
                                        ln_Qt_Registros = ln_Qt_Registros + 1
                                        ' MoveNext advances to the next staged title, and the loop
                                        ' ends at EOF.
                                        .MoveNext()
                                    Loop
                                    ' The staged-titles recordset is closed and released once
                                    ' every title has been written.
                                    .Close()
                                    rst_Titulos_Remessa = Nothing
                                End If
                            End With
                            ' The trailer is "9", 393 spaces and the six-digit count, which makes
                            ' 400 characters. It is written without a trailing line break.
                            mostrador_Remessa.Write("9")              '1
                            mostrador_Remessa.Write(Space(393))       '2
                            ' The count already includes the trailer. A header plus three details
                            ' leaves the counter at 5, written as 000005.
                            mostrador_Remessa.Write(Format(ln_Qt_Registros, "000000"))  'NUmero Lote
                        End If
                        ' The convênio code is read from the settings row before it is closed, for
                        ' use in the UPDATE below.
                        ln_Convenio = rst_Titulos!CD_CONVENIO
                        .Close()
                        rst_Alerta = Nothing
                        rst_Titulos = Nothing
                    End With
                    ' The file is closed, and so flushed, before any database change, so the
                    ' counter advances only for a complete file.
                    mostrador_Remessa.Close()

                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()

                    ' Advancing NR_REMESSA makes the next file's header carry the following
                    ' number, matching the +1 written in this file's header.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & ln_Convenio)
                    ' Atualiza_Titulos_Gerados runs only after the file is saved and the counter
                    ' advanced.
                    Me.Atualiza_Titulos_Gerados()
                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."
                Catch ex As Exception
                    ' Closing releases the file handle. A partially written file stays on disk,
                    ' and because an error while writing skips the UPDATE, the remittance number
                    ' is reused on the next run.
                    mostrador_Remessa.Close()
                    ' The message is passed to Trata_Erros together with this method's name and
                    ' the form name, so the log shows where the error happened.
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
                End Try
            End If
        End If

    End Sub
End Class
