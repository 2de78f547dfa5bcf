' Builds a fixed-width, 400-column collection remittance file from one agreement row and the
' current user's staged titles, then records that the remittance was issued. A save dialog picks
' the target, with the agreement's remittance folder or the application's Remessas folder as the
' start. The agreement row is read into rx_Boleto and the staged titles into rx_Convenio. The
' nested With blocks make every bare "!" field refer to the innermost recordset. i_Sequencia
' numbers each physical line across header, details and trailer. The stored remittance number is
' written as its successor and raised in the database only after the file has been closed without
' error.
Imports System.IO
Imports ADODB
Imports nMivorio.Tools
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a 400-column remittance in Bradesco's layout, for bank 237 unless another bank code and
    ''' name that use the same layout are given for the header. It consists of a header, one detail line per
    ''' row staged in SRE_TMP_FINANCEIRO_BOLETOS_REMESSA for the current user, and a trailer. It
    ''' then raises the agreement's NR_REMESSA and calls Atualiza_Titulos_Gerados.
    ''' </summary>
    Private Sub Gera_Arquivo_Bradesco(Optional ByVal Nr_Banco As String = "237", Optional ByVal Ds_Banco As String = "BRADESCO")

        '_____________________________________________________________________________________
        '
        Dim rx_Boleto As New ADODB.Recordset
        Dim vSQL As String
        Dim rx_Boleto_Filtrado As New ADODB.Recordset
        Dim rx_Convenio As New ADODB.Recordset
        ' The dialog only proposes a name and folder; nothing is written unless the user confirms
        ' with OK and a non-blank name.
        Dim d_Arquivo As New SaveFileDialog
        ' Opened later with ASCII encoding, which writes any non-ASCII character as "?". This is
        ' why names, addresses and complements pass through RemoveAcentos before being written.
        Dim s_Arquivo As StreamWriter
        ' Shared line counter. The header takes 1, each staged title adds one, and the trailer
        ' gets the final value. For example, three staged titles give a header of 000001, details
        ' 000002 to 000004 and a trailer of 000005.
        Dim i_Sequencia As Integer = 1
        ' Holds the client's document digits for the current detail line, with dots, slashes and
        ' hyphens removed. It is then left-padded with zeros to 14 columns.
        Dim vRegistro_tipo_7 As String = ""
        ' p_Multa, p_Juros and d_Protesto are strings chosen per staged title. Each takes the
        ' title's own value when it is above zero, otherwise the agreement's default. They are
        ' converted back with CDbl where they are written.
        Dim p_Multa As String = ""
        Dim p_Juros As String = ""
        Dim d_Protesto As String = ""
        ' Built per title from either the billing address or the main address, then cut to 40
        ' characters before being written.
        Dim ds_Endereco As String = ""
        Dim nr_Cep As String = ""
        ' The agreement code drives the path lookup, both queries' WHERE clauses and the final
        ' NR_REMESSA update. The text box value is converted implicitly to Long.
        Dim vc_Convenio As Long


        ' A text that cannot convert to Long raises an error here, before the Try block further
        ' down.
        vc_Convenio = txt_Convenio.Text

        ' Carries the session's user, period, connections and main-form controls into the helper
        ' object. In this method, the Boleto built from it is used only for its CN_DV calls on the
        ' detail lines.
        Dim Objeto As New jalneMex.Conexao

        Objeto.Ds_Usuario = frm_Principal.st_Usuario.Text
        Objeto.Ds_Periodo = frm_Principal.st_Periodo.Text
        Objeto.Ds_UF = frm_Principal.st_UF.Text
        Objeto.st_Status_Principal = frm_Principal.st_Status
        Objeto.Tag_Exportacao = ""
        Objeto.frm_Pai_Principal = frm_Principal
        Objeto.CnBanco_Principal = ConexaoBd.CnBanco
        Objeto.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
        Objeto.X_Database_Log_Principal = Variaveis.X_Database_Log
        Objeto.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
        Objeto.Codigo_Filial_Principal = Variaveis.Codigo_Filial
        Objeto.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
        Objeto.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Objeto.img_Menus_Principal = frm_Principal.img_Menus
        Objeto.sta_Menu_Principal = frm_Principal.sta_Menu
        Objeto.Loading_Principal = frm_Principal.Loading
        Objeto.User_DB_Principal = ConexaoBd.User_DB
        Objeto.Senha_DB_Principal = ConexaoBd.Senha_DB
        Objeto.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        Objeto.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
        Objeto.frm_Chamou_Principal = Variaveis.frm_Chamou

        ' CN_DV is called with the 3-digit portfolio followed by the 11-digit staged number. Its
        ' one-character result fills position 82 of a detail line.
        Dim Objeto_Boleto As New jalneMex.Boleto(Objeto)

        '
        '_____________________________________________________________________________________
        '
        If Not Directory.Exists(My.Application.Info.DirectoryPath + "\Remessas") Then
            ' Makes sure the fallback folder exists, so it can serve as the dialog's initial
            ' directory when the agreement has no path of its own.
            Directory.CreateDirectory(My.Application.Info.DirectoryPath + "\Remessas")
        End If
        '
        d_Arquivo.Title = "Arquivo Texto"
        ' The proposed name is CB plus day, month and hour, two digits each. For example, day 7,
        ' month 3 at 14h gives CB070314.REM.
        d_Arquivo.FileName = "CB" + Format(DatePart("d", Now), "00") + Format(DatePart("M", Now), "00") + Format(DatePart("h", Now), "00") + ".REM"
        d_Arquivo.Filter = "Texto (*.txt) |*.txt"
        '
        Dim ds_Caminho_Remessa As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                      Me.Name,
                      "DS_CAMINHO_REMESSA",
                      "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                      "CD_CONVENIO = " & vc_Convenio,
                      "",
                      "")

        ' A non-blank DS_CAMINHO_REMESSA is created if it is missing and used as the start folder.
        ' A blank one falls back to the application's Remessas folder.
        If Trim(ds_Caminho_Remessa) <> "" Then
            If Not Directory.Exists(ds_Caminho_Remessa) Then
                Directory.CreateDirectory(ds_Caminho_Remessa)
            End If
            d_Arquivo.InitialDirectory = ds_Caminho_Remessa
        Else
            d_Arquivo.InitialDirectory = My.Application.Info.DirectoryPath + "\Remessas"
        End If

        ' Cancelling the dialog or clearing the name leaves the method without creating a file or
        ' touching the database.
        If d_Arquivo.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Trim(d_Arquivo.FileName) <> "" Then
                '
                s_Arquivo = New StreamWriter(d_Arquivo.FileName, False, System.Text.Encoding.ASCII)
                '                
                Try
                    '
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    ' Lets the status label repaint before the query blocks the UI thread.
                    Application.DoEvents()
                    '
                    With rx_Boleto
                        '
                        .ActiveConnection = ConexaoBd.CnBanco
                        '
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Loads the agreement row, which supplies the header fields and, through
                        ' explicit rx_Boleto! references, the per-title defaults inside the detail
                        ' loop.
                        vSQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & vc_Convenio
                        '
                        Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                   Me.Name,
                                                   0,
                                                   rx_Boleto,
                                                   vSQL)

                        ' Cleared so the staged-title query below is built from an empty string.
                        vSQL = String.Empty

                        ' When no agreement row matches, the empty file already created is closed
                        ' and deleted. The method then returns before NR_REMESSA or any title is
                        ' updated.
                        If .RecordCount = 0 Then
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            s_Arquivo.Close()
                            File.Delete(d_Arquivo.FileName)
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        Else
                        '
                        ' GRAVAR HEADER
                        '
                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        ' The header is written in pieces that total 400 columns. These are 26
                        ' literal columns, 20 agreement digits, a 30-column name, the bank code, a
                        ' 15-column bank name, 6 date digits, 8 spaces, MX, 7 sequence digits, 277
                        ' spaces and 6 line-number digits.
                        Application.DoEvents()
                        '

                        s_Arquivo.Write("01REMESSA01COBRANCA       ")
                        '
                        s_Arquivo.Write(Format(CDbl(!NR_CONVENIO.Value), "00000000000000000000"))
                        '
                        If !X_CEDENTE_AVALISTA.Value = 0 Then
                            '
                            ' SERÁ USADO CÓDIGO CADASTRADO DIRETO NO CONVÊNIO
                            '
                            If Len(!DS_FILIAL.Value) > 30 Then
                                ' Names longer than 30 are cut to their first 30 characters, and
                                ' shorter ones are right-padded with spaces. For example, "ABC"
                                ' becomes ABC followed by 27 spaces, so the bank code always
                                ' starts at column 77.
                                s_Arquivo.Write(Mid(!DS_FILIAL.Value, 1, 30))
                            Else
                                s_Arquivo.Write(!DS_FILIAL.Value & Space(30 - Len(!DS_FILIAL.Value)))
                            End If
                            '
                        Else
                            '
                            ' USAR FORNECEDOR CEDENTE COMO CADASTRADO NO FORNECEDOR
                            ' SERÁ VALIDADO APENAS NO CAMPO CÓDIGO CEDENTE PARA EVITAR
                            ' ERROS QUANDO DBNULL POR FALTA DE PREENCHIMENTO DO LITERAL
                            '
                            ' *** LIMITAR EM 30 POSIÇÕES, O TDN DIZ QUE NÃO DEVE TER ESTOURO DE CARACTERES ***
                            '
                            If IsNumeric(!CD_CEDENTE_AVALISTA.Value) Then
                                ' The guarantor's name is used only when its code is numeric.
                                ' Otherwise the branch falls back to DS_FILIAL, the same as when
                                ' X_CEDENTE_AVALISTA is 0.
                                If Len(!DS_CEDENTE_AVALISTA.Value) > 30 Then
                                    s_Arquivo.Write(Mid(!DS_CEDENTE_AVALISTA.Value, 1, 30))
                                Else
                                    s_Arquivo.Write(!DS_CEDENTE_AVALISTA.Value & Space(30 - Len(!DS_CEDENTE_AVALISTA.Value)))
                                End If
                            Else
                                ' Same 30-column truncate-or-pad rule as the branch where the
                                ' agreement's own name is used.
                                If Len(!DS_FILIAL.Value) > 30 Then
                                    s_Arquivo.Write(Mid(!DS_FILIAL.Value, 1, 30))
                                Else
                                    s_Arquivo.Write(!DS_FILIAL.Value & Space(30 - Len(!DS_FILIAL.Value)))
                                End If
                            End If
                        End If
                        '
                        s_Arquivo.Write(Nr_Banco)
                        ' PadRight only adds spaces up to 15. An eight-letter name, for example,
                        ' gets 7 trailing spaces.
                        s_Arquivo.Write(Ds_Banco.PadRight(15))
                        ' Uses the server's clock rather than the workstation's for the header's
                        ' generation date.
                        s_Arquivo.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))
                        s_Arquivo.Write(Space(8))
                        s_Arquivo.Write("MX")
                        ' The stored counter plus one is written here, for example 41 becomes
                        ' 0000042. The matching database increment happens only after the file is
                        ' complete.
                        s_Arquivo.Write(Format(CDbl(!NR_REMESSA.Value) + 1, "0000000"))
                        ' Fills the header from column 118 up to 394, so the 6-digit line number
                        ' ends it at column 400.
                        s_Arquivo.Write(Space(277))
                        '
                        s_Arquivo.Write(Format(i_Sequencia, "000000") + vbNewLine)
                        '
                        i_Sequencia += 1
                        '
                        With rx_Convenio
                            '
                            .ActiveConnection = ConexaoBd.CnBanco
                            '
                            .CursorLocation = CursorLocationEnum.adUseClient
                            '
                            vSQL = "SELECT *" &
                                   " FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA" &
                                   " WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario
                            '
                            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name,
                                        0,
                                        rx_Convenio,
                                        vSQL)
                            '
                            vSQL = String.Empty
                            '
                            Replace(Replace(Replace(!NR_CPFCNPJ_EMPRESA.Value, ".", ""), "/", ""), "-", "")
                            ' Inside this With block, bare "!" fields come from the staged title
                            ' row. Agreement fields are reached through rx_Boleto explicitly.
                            vRegistro_tipo_7 = ""
                            '
                            If .RecordCount > 0 Then
                                ' One 400-column detail line is written per staged title, or a
                                ' longer line when the correspondent-bank segment is appended. The
                                ' loop advances only through MoveNext at its end.
                                While Not .EOF
                                    ' MULTA
                                    If CDbl(rx_Convenio!PR_MULTA_BOLETO_ENTIDADE.Value) > 0 Then
                                        ' A title-level fine above zero overrides the agreement's.
                                        ' For example, a title at 2 and an agreement at 1 write 2,
                                        ' while a title at 0 writes the agreement's 1.
                                        p_Multa = rx_Convenio!PR_MULTA_BOLETO_ENTIDADE.Value
                                    Else
                                        p_Multa = rx_Boleto!PR_MULTA_BOLETO.Value
                                    End If
                                    ' % JUROS
                                    If CDbl(rx_Convenio!PR_JUROS_BOLETO_ENTIDADE.Value) > 0 Then
                                        ' Same override rule for the interest rate used later to
                                        ' compute the interest amount at columns 161 to 173.
                                        p_Juros = rx_Convenio!PR_JUROS_BOLETO_ENTIDADE.Value
                                    Else
                                        p_Juros = rx_Boleto!PR_JUROS_BOLETO.Value
                                    End If
                                    '
                                    ' DIAS PROTESTO
                                    '
                                    If CDbl(rx_Convenio!NR_DIAS_PROTESTO_ENTIDADE.Value) > 0 Then
                                        ' Same override rule for protest days. These are written
                                        ' only when the agreement's DS_PROTESTAR is "S".
                                        d_Protesto = rx_Convenio!NR_DIAS_PROTESTO_ENTIDADE.Value
                                    Else
                                        d_Protesto = rx_Boleto!NR_DIAS_PROTESTO.Value
                                    End If
                                    '
                                    ' REGISTRO TIPO 1
                                    '
                                    If (.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1") Or ((.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1")) Then
                                        ' This branch runs when either occurrence flag is "1". It
                                        ' sends a line keyed by the staged number and its check
                                        ' digit, with the company-use field at 38 to 62 and most
                                        ' amounts zeroed.
                                        s_Arquivo.Write("1") ' 1 - POSICAO: 1 ATE 1
                                        s_Arquivo.Write("0000000000000000000") ' 19 - POSICAO: 2 ATE 20
                                        s_Arquivo.Write("0") ' 1 - POSICAO: 21 ATE 21
                                        ' The portfolio, branch and account are formatted through
                                        ' CDbl, so a non-numeric agreement value raises an error
                                        ' and control goes to the Catch block.
                                        s_Arquivo.Write(Format(CDbl(rx_Boleto!NR_CARTEIRA.Value), "000")) ' 3 - POSICAO: 22 ATE 24
                                        s_Arquivo.Write(Format(CDbl(rx_Boleto!NR_AGENCIA.Value), "00000")) ' 5 - POSICAO: 25 ATE 29
                                        s_Arquivo.Write(Format(CDbl(rx_Boleto!NR_CONTACORRENTE.Value), "0000000")) ' 7 - POSICAO: 30 ATE 36
                                        s_Arquivo.Write(rx_Boleto!NR_CONTACORRENTE_DV.Value) ' 1 - POSICAO: 37 ATE 37
                                        ' Two spaces, 14 zeros and 9 spaces make up the 25-column
                                        ' field. Unlike the regular branch, this field carries no
                                        ' title reference.
                                        s_Arquivo.Write("  00000000000000" & Space(9)) ' 25 - POSICAO: 38 ATE 62
                                        s_Arquivo.Write("000") ' 3 - POSICAO: 63 ATE 65
                                        s_Arquivo.Write("0") ' 1 - POSICAO: 66 ATE 66
                                        s_Arquivo.Write("0000") ' 4 - POSICAO: 67 ATE 70
                                        s_Arquivo.Write(Format(CDbl(!NR_NOSSO_NUMERO.Value), "00000000000")) ' 11 - POSICAO: 71 ATE 81
                                        ' Position 82 holds the character CN_DV returns for the
                                        ' portfolio and staged number. The staged number is always
                                        ' sent in this branch, whatever X_GERANOSSONUMERO holds.
                                        s_Arquivo.Write(Objeto_Boleto.CN_DV(Format(CDbl(rx_Boleto!NR_CARTEIRA.Value), "000") + Format(CDbl(!NR_NOSSO_NUMERO.Value), "00000000000"), "237", False, 7))
                                        s_Arquivo.Write("0000000000") ' 10 - POSICAO: 83 ATE 92
                                        '
                                        If rx_Boleto!X_GERANOSSONUMERO.Value = True Then
                                            ' TIPO BOLETO - 1 - SIMPLES - 2 - P/ TER NOSSO NUMERO CALCULADO
                                            s_Arquivo.Write("2") ' 1 - POSICAO: 93 ATE 93
                                        Else
                                            ' TIPO BOLETO - 1 - POSICAO: 93 ATE 93
                                            s_Arquivo.Write("1")
                                        End If
                                        '
                                        s_Arquivo.Write(Space(1)) ' 1 - POSICAO: 94 ATE 94
                                        s_Arquivo.Write(Space(10)) ' 10 - POSICAO: 95 ATE 104
                                        s_Arquivo.Write(Space(1)) ' 1 - POSICAO: 105 ATE 105
                                        s_Arquivo.Write("0") ' 1 - POSICAO: 106 ATE 106
                                        s_Arquivo.Write(Space(2)) ' 2 - POSICAO: 107 ATE 108
                                        ' The two-digit occurrence code comes from
                                        ' GetCodigoOcorrencia, based on the write-off flag and the
                                        ' staged row's agreement code.
                                        s_Arquivo.Write(GetCodigoOcorrencia(.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, .Fields("CD_CONVENIO").Value)) ' 2 - POSICAO: 109 ATE 110
                                        '
                                        ' SE ESTIVER USANDO OCORRÊNCIA DE BAIXA, NÃO ENVIAR DADOS PARA VENCIMENTO
                                        ' OS DADOS DE VENCIMENTO E SALDO SERÃO ANALISADAS PARA SER ENVIADO SALDO MAIOR QUE ZERO E VENCIMENTO MAIOR QUE HOJE ...
                                        '
                                        s_Arquivo.Write("0000000000") ' 10 - POSICAO: 111 ATE 120
                                        '
                                        If (!X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO.Value = "1" AndAlso (!X_GERAR_OCORRENCIA_BAIXA.Value = "0")) Then
                                            ' A new due date is sent only for a pure due-date
                                            ' change. When the write-off flag is also "1", columns
                                            ' 121 to 126 stay zero.
                                            s_Arquivo.Write(Format(CDate(!DT_VENCIMENTO.Value), "ddMMyy"))
                                        Else
                                            s_Arquivo.Write("000000")
                                        End If
                                        '
                                        If !X_GERAR_OCORRENCIA_BAIXA.Value = "1" Then
                                            ' For a write-off the installment value is sent,
                                            ' otherwise the open balance. Both are in cents with
                                            ' the fraction dropped. For example, 150.75 becomes
                                            ' 0000000015075.
                                            s_Arquivo.Write(Format(Int(!VL_PARCELA.Value * 100), "0000000000000")) ' 13 - POSICAO: 127 ATE 139
                                        Else
                                            s_Arquivo.Write(Format(Int(!VL_SALDO.Value * 100), "0000000000000")) ' 13 - POSICAO: 127 ATE 139
                                        End If
                                        '
                                        s_Arquivo.Write("00000000") ' 8 - POSICAO: 140 ATE 147
                                        ' From column 148 onward, this branch sends only zeros and
                                        ' a blank, with no species, emission date, instructions,
                                        ' interest or discount.
                                        s_Arquivo.Write("00") ' 2 - POSICAO: 148 ATE 149
                                        s_Arquivo.Write(" ") ' 1 - POSICAO: 150 ATE 150
                                        s_Arquivo.Write("000000") ' 6 - POSICAO: 151 ATE 156
                                        s_Arquivo.Write("00") ' 2 - POSICAO: 157 ATE 158
                                        s_Arquivo.Write("00") ' 2 - POSICAO: 159 ATE 160
                                        s_Arquivo.Write("0000000000000") ' 13 - POSICAO: 161 ATE 173
                                        ' Covers columns 174 to 179, the discount-date slot that
                                        ' the regular branch fills.
                                        s_Arquivo.Write("000000") ' 6
                                        s_Arquivo.Write("0000000000000") ' 13 - POSICAO: 180 ATE 192
                                        s_Arquivo.Write("0000000000000") ' 13 - POSICAO: 193 ATE 205
                                        s_Arquivo.Write("0000000000000") ' 13 - POSICAO: 206 ATE 218
                                    Else
                                        ' Tipo - POSICAO: 1 ATE 1
                                        s_Arquivo.Write("1")
                                        '
                                        s_Arquivo.Write("0000000000000000000") ' 19 - POSICAO: 2 ATE 20
                                        s_Arquivo.Write("0") ' 1 - POSICAO: 21 ATE 21
                                        ' Regular-registration branch. It carries the full title
                                        ' data, fines, instructions, interest and discount.
                                        s_Arquivo.Write(Format(CDbl(rx_Boleto!NR_CARTEIRA.Value), "000")) ' 3 - POSICAO: 22 ATE 24
                                        s_Arquivo.Write(Format(CDbl(rx_Boleto!NR_AGENCIA.Value), "00000")) ' 5 - POSICAO: 25 ATE 29
                                        s_Arquivo.Write(Format(CDbl(rx_Boleto!NR_CONTACORRENTE.Value), "0000000")) ' 7 - POSICAO: 30 ATE 36
                                        s_Arquivo.Write(rx_Boleto!NR_CONTACORRENTE_DV.Value) ' 1 - POSICAO: 37 ATE 37
                                        ' The company-use field is CR plus 7-digit entry and
                                        ' 7-digit installment, padded to 25. For example, entry
                                        ' 1234 installment 2 gives CR00012340000002 followed by 9
                                        ' spaces.
                                        s_Arquivo.Write("CR" + Format(CDbl(!CD_LANCAMENTO.Value), "0000000") + Format(CDbl(!NR_PARCELA.Value), "0000000") + Space(9)) ' 25 - POSICAO: 38 ATE 62
                                        s_Arquivo.Write("000") ' 3 - POSICAO: 63 ATE 65
                                        '
                                        ' MULTA %
                                        '
                                        If CDbl(p_Multa) > 0 Then
                                            ' Code 2 at column 66 marks a percentage fine. The
                                            ' four columns after it hold the rate without
                                            ' separators. With a comma decimal separator, 2.5
                                            ' formats to 02,50 and is written as 0250.
                                            s_Arquivo.Write("2") ' 1 - POSICAO: 66 ATE 66
                                            s_Arquivo.Write(Replace(Format(CDbl(p_Multa), "#,##00.00"), ",", "")) ' 4 - POSICAO: 67 ATE 70
                                        Else
                                            ' No fine is signalled by a zero flag and four zero
                                            ' digits, which keeps the line aligned.
                                            s_Arquivo.Write("0") ' 1 - POSICAO: 66 ATE 66
                                            s_Arquivo.Write("0000") ' 4 - POSICAO: 67 ATE 70
                                        End If
                                        '
                                        If rx_Boleto!X_GERANOSSONUMERO.Value = True Then
                                            ' When X_GERANOSSONUMERO is true, the staged number
                                            ' and its CN_DV check character are sent. Otherwise
                                            ' columns 71 to 82 are all zeros.
                                            s_Arquivo.Write(Format(CDbl(!NR_NOSSO_NUMERO.Value), "00000000000")) ' 11 - POSICAO: 71 ATE 81
                                            s_Arquivo.Write(Objeto_Boleto.CN_DV(Format(CDbl(rx_Boleto!NR_CARTEIRA.Value), "000") + Format(CDbl(!NR_NOSSO_NUMERO.Value), "00000000000"), "237", False, 7))
                                        Else
                                            s_Arquivo.Write("00000000000")
                                            s_Arquivo.Write("0")
                                        End If
                                        '
                                        s_Arquivo.Write("0000000000") ' 10 - POSICAO: 83 ATE 92
                                        '
                                        ' FIXO populado no convênio do bradesco
                                        '
                                        If rx_Boleto!X_GERANOSSONUMERO.Value = True Then
                                            ' TIPO BOLETO - 1 - SIMPLES - 2 - P/ TER NOSSO NUMERO CALCULADO
                                            s_Arquivo.Write("2") ' 1 - POSICAO: 93 ATE 93
                                        Else
                                            ' TIPO BOLETO - 1 - POSICAO: 93 ATE 93
                                            s_Arquivo.Write("1")
                                        End If
                                        '
                                        s_Arquivo.Write(Space(1)) ' 1 - POSICAO: 94 ATE 94
                                        s_Arquivo.Write(Space(10)) ' 10 - POSICAO: 95 ATE 104
                                        s_Arquivo.Write(Space(1)) ' 1 - POSICAO: 105 ATE 105
                                        ' This branch writes "2" at column 106, where the
                                        ' occurrence branch writes "0".
                                        s_Arquivo.Write("2") ' 1 - POSICAO: 106 ATE 106
                                        s_Arquivo.Write(Space(2)) ' 2 - POSICAO: 107 ATE 108
                                        '
                                        s_Arquivo.Write(Format(CDbl(rx_Boleto!CD_COMANDO.Value), "00")) ' 2 - POSICAO: 109 ATE 110
                                        ' Document number in 8 digits followed by installment in
                                        ' 2. For example, document 4521 installment 3 gives
                                        ' 0000452103.
                                        s_Arquivo.Write(Format(CDbl(!NR_DOCUMENTO.Value), "00000000") + Format(CDbl(!NR_PARCELA.Value), "00")) ' 10 - POSICAO: 111 ATE 120
                                        s_Arquivo.Write(Format(CDate(!DT_VENCIMENTO.Value), "ddMMyy")) ' 6 - POSICAO: 121 ATE 126
                                        s_Arquivo.Write(Format(Int(!VL_SALDO.Value * 100), "0000000000000")) ' 13 - POSICAO: 127 ATE 139
                                        s_Arquivo.Write("00000000") ' 8 - POSICAO: 140 ATE 147
                                        '
                                        s_Arquivo.Write(Format(CDbl(rx_Boleto!CD_ESPECIE.Value), "00")) ' 2 - POSICAO: 148 ATE 149 TRATAMENTO ESPÉCIE
                                        s_Arquivo.Write("N") ' 1 - POSICAO: 150 ATE 150
                                        ' The emission date comes straight from the staged row
                                        ' without CDate, formatted as day, month and two-digit
                                        ' year.
                                        s_Arquivo.Write(Format(!DT_EMISSAO.Value, "ddMMyy")) ' 6 - POSICAO: 151 ATE 156
                                        '
                                        If IsNumeric(rx_Boleto.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                            ' A non-numeric or null first instruction falls back
                                            ' to 00, so columns 157 and 158 are always filled.
                                            s_Arquivo.Write(Format(CDbl(rx_Boleto.Fields("CD_PRIMEIRA_INSTRUCAO").Value), "00")) ' 2 - POSICAO: 157 ATE 158
                                        Else
                                            s_Arquivo.Write("00")
                                        End If
                                        '
                                        If rx_Boleto.Fields("DS_PROTESTAR").Value = "S" Then
                                            ' When protest is enabled, the chosen protest-day
                                            ' count takes the second-instruction slot. Otherwise
                                            ' the agreement's second instruction code is sent, or
                                            ' 00.
                                            s_Arquivo.Write(Format(CDbl(d_Protesto), "00")) ' 2 - POSICAO: 159 ATE 160
                                        Else
                                            If IsNumeric(rx_Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                                s_Arquivo.Write(Format(CDbl(rx_Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value), "00")) ' 2 - POSICAO: 159 ATE 160
                                            Else
                                                s_Arquivo.Write("00")
                                            End If
                                        End If
                                        '
                                        s_Arquivo.Write(Format(!VL_SALDO.Value * CDbl(p_Juros), "0000000000000")) ' 13 - POSICAO: 161 ATE 173
                                        Dim x As String = ""
                                        '
                                        If CDbl(rx_Convenio!NR_DIAS_DESCONTO_BOLETO_ENTIDADE.Value) > 0 Then
                                            x = rx_Convenio!NR_DIAS_DESCONTO_BOLETO_ENTIDADE.Value
                                        Else
                                            x = rx_Boleto!NR_DIAS_DESCONTO_BOLETO.Value
                                        End If
                                        '
                                        If CDbl(rx_Convenio!PR_DESC_BOLETO_ENTIDADE.Value) > 0 Or CDbl(rx_Convenio!PR_DESC_BOLETO_CONTA_CORRENTE.Value) > 0 Then
                                            ' The discount limit date is the due date moved back
                                            ' by the chosen days. For example, 5 days writes the
                                            ' date five days before the due date. With no discount
                                            ' percentage set, 000000 is sent.
                                            s_Arquivo.Write(Format(CDate(!DT_VENCIMENTO.Value).AddDays(CDbl(x) * -1), "ddMMyy")) ' 6 - POSICAO: 174 ATE 179
                                        Else
                                            s_Arquivo.Write("000000")
                                        End If
                                        '
                                        Dim y As String = ""
                                        '
                                        If CDbl(rx_Convenio!PR_DESC_BOLETO.Value) > 0 Then
                                            ' Same override rule for the discount rate. The
                                            ' discount amount at columns 180 to 192 is the open
                                            ' balance times this rate, rounded by the format.
                                            y = rx_Convenio!PR_DESC_BOLETO.Value
                                        Else
                                            y = rx_Boleto!PR_DESC_BOLETO.Value
                                        End If

                                        s_Arquivo.Write(Format(!VL_SALDO.Value * CDbl(y), "0000000000000")) ' 13 - POSICAO: 180 ATE 192
                                        ' Columns 193 to 218 are zero in both branches, so the
                                        ' inscription-type code always starts at column 219.
                                        s_Arquivo.Write("0000000000000") ' 13 - POSICAO: 193 ATE 205
                                        s_Arquivo.Write("0000000000000") ' 13 - POSICAO: 206 ATE 218
                                    End If
                                    '
                                    vRegistro_tipo_7 = Replace(!NR_CPFCNPJ_CLIENTE.Value, ".", "")
                                    vRegistro_tipo_7 = Replace(vRegistro_tipo_7, "/", "")
                                    vRegistro_tipo_7 = Replace(vRegistro_tipo_7, "-", "")
                                    '
                                    If Len(vRegistro_tipo_7) = 14 Then
                                        ' Exactly 14 digits selects code 02. Any other length,
                                        ' including an empty value, selects 01.
                                        s_Arquivo.Write("02")
                                    Else
                                        s_Arquivo.Write("01")
                                    End If
                                    '
                                    ds_Endereco = ""
                                    ' When the staged row has a billing street, the address is
                                    ' built from the billing fields. Otherwise the main address,
                                    ' number, letter, complement and district are used.
                                    If Not IsDBNull(rx_Convenio!DS_ENDERECO_COBRANCA.Value) Then
                                        '
                                        If Not IsDBNull(rx_Convenio!DS_ENDERECO_COBRANCA.Value) Then
                                            ' Each part that is present is appended after a space,
                                            ' and null parts are skipped. The result is trimmed
                                            ' and cut to 40 characters after the branch.
                                            ds_Endereco = nMivorio.Tools.MetodosExtensao.RemoveAcentos(rx_Convenio!DS_ENDERECO_COBRANCA.Value.ToString.Trim)
                                        End If
                                        '
                                        If Not IsDBNull(rx_Convenio!NR_NUMERO_COBRANCA.Value) Then
                                            ' Number and letter are appended without
                                            ' RemoveAcentos. Only the street, complement and
                                            ' district are stripped of accents.
                                            ds_Endereco = ds_Endereco & " " & rx_Convenio!NR_NUMERO_COBRANCA.Value
                                        End If
                                        '
                                        If Not IsDBNull(rx_Convenio!DS_LETRA_COBRANCA.Value) Then
                                            ds_Endereco = ds_Endereco & " " & rx_Convenio!DS_LETRA_COBRANCA.Value
                                        End If
                                        '
                                        If Not IsDBNull(rx_Convenio!DS_COMPLEMENTO_COBRANCA.Value) Then
                                            ds_Endereco = ds_Endereco + " " + RemoveAcentos(rx_Convenio!DS_COMPLEMENTO_COBRANCA.Value.ToString.Trim)
                                        End If
                                        '
                                        If Not IsDBNull(rx_Convenio!DS_BAIRRO_COBRANCA.Value) Then
                                            ' NÂO USADO NO BRADESCO
                                            Dim s As String = ds_Endereco & " " + RemoveAcentos(rx_Convenio!DS_BAIRRO_COBRANCA.Value.ToString.Trim)
                                        End If
                                    Else
                                        '
                                        If Not IsDBNull(rx_Convenio!DS_ENDERECO.Value) Then
                                            ' The main-address path starts from an empty string,
                                            ' so a null street leaves the address beginning with
                                            ' the number.
                                            ds_Endereco = RemoveAcentos(rx_Convenio!DS_ENDERECO.Value.ToString.Trim)
                                        End If
                                        '
                                        If Not IsDBNull(rx_Convenio!NR_NUMERO.Value) Then
                                            ds_Endereco = ds_Endereco & " " & rx_Convenio!NR_NUMERO.Value
                                        End If
                                        '
                                        If Not IsDBNull(rx_Convenio!DS_LETRA.Value) Then
                                            ds_Endereco = ds_Endereco & " " & rx_Convenio!DS_LETRA.Value
                                        End If
                                        '
                                        If Not IsDBNull(rx_Convenio!DS_COMPLEMENTO.Value) Then
                                            ds_Endereco = ds_Endereco + " " + RemoveAcentos(rx_Convenio!DS_COMPLEMENTO.Value.ToString.Trim)
                                        End If
                                        '
                                        If Not IsDBNull(rx_Convenio!DS_BAIRRO.Value) Then
                                            ' Only in this path is the district included in the
                                            ' written address.
                                            ds_Endereco = ds_Endereco + " " + RemoveAcentos(rx_Convenio!DS_BAIRRO.Value.ToString.Trim)
                                        End If
                                        '
                                        If Not IsDBNull(rx_Convenio!DS_BAIRRO.Value) Then
                                            ' NÂO USADO NO BRADESCO
                                            Dim s As String = RemoveAcentos(rx_Convenio!DS_BAIRRO.Value.ToString.Trim)
                                        End If
                                    End If
                                    '
                                    ' CORTA TAMANHO DO ENDERECO PARA NÂO ESTOURAR LAYOUT
                                    '
                                    ds_Endereco = Microsoft.VisualBasic.Left(Trim(ds_Endereco), 40)
                                    '
                                    If Not IsDBNull(rx_Convenio!DS_CIDADE_COBRANCA.Value) AndAlso Not IsDBNull(rx_Convenio!NR_CEP_COBRANCA.Value) Then
                                        '
                                        nr_Cep = Replace(Trim(rx_Convenio!NR_CEP_COBRANCA.Value), "-", "")
                                        '
                                        Dim s As String = Microsoft.VisualBasic.Left(Trim(rx_Convenio!DS_CIDADE_COBRANCA.Value), 15)
                                        '
                                        Dim y As String = rx_Convenio!DS_UF_COBRANCA.Value
                                    Else
                                        '
                                        nr_Cep = Replace(Trim(rx_Convenio!NR_CEP.Value), "-", "")
                                        '
                                        Dim s As String = Microsoft.VisualBasic.Left(Trim(rx_Convenio!DS_CIDADE.Value), 15)
                                        '
                                        Dim y As String = rx_Convenio!DS_UF.Value
                                    End If
                                    '
                                    vRegistro_tipo_7 = vRegistro_tipo_7.PadLeft(14, "0")
                                    '
                                    s_Arquivo.Write(vRegistro_tipo_7)
                                    '
                                    If Len(!DS_ENTIDADE.Value) > 40 Then
                                        ' Client name, accents removed, cut or padded to 40
                                        ' columns, at 235 to 274.
                                        s_Arquivo.Write(Mid(!DS_ENTIDADE.Value.ToString().RemoveAcentos(), 1, 40))
                                    Else
                                        ' The pad width uses the original name's length, so the 40
                                        ' columns hold only when RemoveAcentos keeps the length.
                                        s_Arquivo.Write(!DS_ENTIDADE.Value.ToString().RemoveAcentos() & Space(40 - Len(!DS_ENTIDADE.Value)))
                                    End If
                                    ' Endereço
                                    s_Arquivo.Write($"{Mid(ds_Endereco, 1, 40),-40}")

                                    ' The billing postal code is used only when both billing city
                                    ' and billing postal code are present, otherwise the main one.
                                    ' The hyphen is removed, so 01234-567 becomes 01234567 at
                                    ' columns 327 to 334.
                                    s_Arquivo.Write(Space(12)) ' 12 - POSICAO: 315 ATE 326
                                    '
                                    s_Arquivo.Write(nr_Cep)
                                    '
                                    If Not IsDBNull(rx_Boleto!DS_SEGUNDA_INSTRUCAO.Value) Then
                                        ' The agreement's second-instruction text is cut to 60
                                        ' characters and left-aligned in 60 columns. A null value
                                        ' is written as 60 spaces.
                                        s_Arquivo.Write($"{Mid(rx_Boleto!DS_SEGUNDA_INSTRUCAO.Value, 1, 60),-60}")
                                    Else
                                        ' This keeps columns 335 to 394 filled, so the line number
                                        ' lands at 395 to 400.
                                        s_Arquivo.Write(Space(60))
                                    End If
                                    '
                                    '
                                    s_Arquivo.Write(Format(i_Sequencia, "000000") & If(Not IsDBNull(rx_Boleto.Fields("CD_BANCO_CORRESPONDENTE").Value) AndAlso rx_Boleto.Fields("CD_BANCO_CORRESPONDENTE").Value = "48" AndAlso rx_Boleto.Fields("X_GERAR_CHAVE_NFE_ARQUIVO_REMESSA").Value <> False, "", vbNewLine))

                                    '
                                    i_Sequencia += 1
                                    '
                                    If Not IsDBNull(rx_Boleto.Fields("CD_BANCO_CORRESPONDENTE").Value) AndAlso rx_Boleto.Fields("CD_BANCO_CORRESPONDENTE").Value = "48" AndAlso rx_Boleto.Fields("X_GERAR_CHAVE_NFE_ARQUIVO_REMESSA").Value Then
                                        ' When the correspondent bank is "48" and the key flag is
                                        ' set, the line break after the line number is withheld,
                                        ' so this segment is appended to the same line. It holds a
                                        ' 3-digit result of BuscarSerieNfe, the trimmed key, a
                                        ' 9-digit document and a 13-digit amount.
                                        s_Arquivo.Write(Format(BuscarSerieNfe(rx_Convenio.Fields("NR_CHAVE_NFE").Value), "000"))
                                        s_Arquivo.Write(rx_Convenio.Fields("NR_CHAVE_NFE").Value.trim)
                                        s_Arquivo.Write(Format(CInt(rx_Convenio.Fields("NR_DOCUMENTO").Value), "000000000"))
                                        ' The invoice value is turned to text, its commas removed
                                        ' and converted back. A text of 150,75 becomes 15075 and
                                        ' is written as 0000000000015075 in 13 digits.
                                        s_Arquivo.Write(Format(CDbl(rx_Convenio.Fields("VL_NOTA").Value.ToString.Replace(",", "")), "0000000000000"))
                                        If Not IsDBNull(rx_Convenio.Fields("DS_EMAIL").Value) Then
                                            ' Semicolons are removed from the e-mail, which is
                                            ' then cut or padded to 69 columns. The appended
                                            ' segment ends the line either way.
                                            s_Arquivo.Write($"{Mid(rx_Convenio.Fields("DS_EMAIL").Value.ToString.Replace(";", ""), 1, 69),-69}" + vbNewLine)
                                        Else
                                            s_Arquivo.Write(Space(69) + vbNewLine)
                                        End If
                                    End If
                                    '
                                    .MoveNext()
                                    '
                                    '
                                End While
                                ' Reached only when staged rows exist. With none, the file holds
                                ' just the header and the trailer, which still takes line number
                                ' 000002.
                                .Close()
                                ' The trailer is "9", 393 spaces and the final line number, 400
                                ' columns in total.
                                rx_Convenio = Nothing
                            End If

                        End With
                        '
                        s_Arquivo.Write("9")
                        '
                        s_Arquivo.Write(Space(393))
                        '
                        s_Arquivo.Write(Format(i_Sequencia, "000000") + vbNewLine)
                        '
                        End If
                        '
                        .Close()
                        '
                        rx_Boleto = Nothing
                        '
                    End With
                    '
                    s_Arquivo.Close()
                    '
                    frm_Principal.st_Status.Text = "Pronto."
                    ' The NR_REMESSA increment and Atualiza_Titulos_Gerados run only after the
                    ' file is closed without error. A failure anywhere above leaves the counter
                    ' and the titles unchanged while the partial file stays on disk.
                    Application.DoEvents()
                    '
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & vc_Convenio)
                    '
                    Atualiza_Titulos_Gerados()
                    '
                    '
                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                    '
                    frm_Principal.st_Status.Text = "Pronto."
                    '_____________________________________________________________________________________
                    '
                Catch ex As Exception
                    '_____________________________________________________________________________________
                    '
                    s_Arquivo.Close()
                    '
                    Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)


                    '_____________________________________________________________________________________
                    '
                End Try

            End If
        End If
        '_____________________________________________________________________________________
    End Sub
End Class
