' Builds a bank payment remittance file from the payments the user ticked in dgv_Titulos. GerarDda
' first checks the output folder and the form, then writes each grid row's tick into
' TMP_FINANCEIRO_DDA_REMESSA. It stops when nothing is ticked, when the bank is not enabled, or
' when barcode data is bad; otherwise it reads the ticked rows back through an ADO recordset. The
' file header, company, account and lot service come from the first row. Each row is then routed
' by bank number and DS_FORMA_PAGAMENTO_DDA into the segment A/B, J/J52, O or N lists, using
' builder objects declared once and refilled per row. After the loop the lists are attached to
' their lots, the user confirms, clsRemessa.GerarRemessa renders the text and CriarArquivo writes
' it as a dated .REM file.
#Region "OPTIONS"
Option Explicit On

#End Region

#Region "IMPORTAÇÕES"

Imports ADODB
Imports dalroLor.Classes
Imports System.Text.RegularExpressions
Imports dalroLor.ClassesDDA
Imports dalroLor_DDA.Entidade
Imports dalroLor_DDA.ContaBancaria
Imports dalroLor_DDA.Abstratras.Entidade
Imports dalroLor_DDA.Layout.HeaderLote
Imports dalroLor_DDA.Layout.TrailerLote
Imports dalroLor_DDA.Layout.HeaderArquivo
Imports dalroLor_DDA.Layout.TrailerArquivo
Imports dalroLor_DDA.Layout.ControleServico
Imports dalroLor_DDA.ServicosBancarios.Segmento_A
Imports dalroLor_DDA.ServicosBancarios.Segmento_B
Imports dalroLor_DDA.ServicosBancarios.Segmento_J
Imports dalroLor_DDA.ServicosBancarios.Segmento_J52
Imports dalroLor_DDA.DDA.ServicosBancarios.Segmento_N
Imports dalroLor_DDA.DDA.ServicosBancarios.Segmento_O
Imports dalroLor_DDA.DDA.ServicosSegmentos

#End Region

Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "GERAR DDA"
    ''' <summary>
    ''' Any Exit Sub before the confirmation leaves no file written, but the ticks already stored in
    ''' the temporary table stay saved. An exception inside one recordset row is reported by the
    ''' inner handler and that row is skipped. An exception anywhere else reaches the outer handler
    ''' and ends the whole run.
    ''' </summary>
    Private Sub GerarDda(ByVal sender As Object)
        Dim TabelaBancos As New DataSet
        Dim CodigoBarras As String = ""
        Dim LinhaDigitavel As String = ""
        Dim Boleto As Boolean
        Dim cnt As Integer = 0
        Dim Tempo1 As String
        Dim Tempo2 As String
        ' Utils supplies three helpers used below: the bank number formatting for the first row,
        ' the text-to-Double conversion used by the TED value rule, and the date extraction for
        ' segment A credits.
        Dim Utils As New dalroLor_DDA.Utilidades.clsUtils
        ' remessa receives the file header, the four lots and the file trailer after the loop. Its
        ' GerarRemessa turns them into the file text for the bank in NrBanco.
        Dim remessa As New dalroLor_DDA.Arquivo.clsRemessa
        ' Stays False until the first row in the loop is processed. That row fills the file header
        ' and picks the lot service's form and layout, so those come from it alone. Later rows do
        ' not refill the header.
        Dim loteDevido As Boolean = False
        ' The header is filled once inside the loop and is then handed both to remessa and to
        ' GerarRemessa.
        Dim header As New clsHeaderDoArquivo
        Dim headerLote As New clsHeaderDoLote
        Dim TL As New clsTrailerDoLote
        Dim TA As New clsTrailerDoArquivo
        ' lote, headerLoteA, Segmento_A, segmentoB and Transacoes build the segment A lot. Each
        ' eligible row puts a segment A in lote.Transacao and its segment B in lote.Complemento. A
        ' new clsListaA made from lote is then appended to Transacoes, which becomes
        ' headerLoteA.Transacoes after the loop.
        Dim lote As New clsListaA
        Dim headerLoteA As New clsLoteA
        Dim Segmento_A As New clsSegmentoA
        Dim segmentoB As New clsSegmentoB
        Dim Transacoes As New List(Of clsListaA)
        ' The J lot works the same way with clsListaJ entries: transacao carries a segment J and
        ' its J52 complement. Transacao_A collects these entries and becomes loteJ.Transacoes
        ' after the loop.
        Dim transacao As New clsListaJ
        Dim loteJ As New clsLoteJ
        Dim SegmentoJ As New clsSegmentoJ
        Dim SegmentoJ52 As New clsSegmentoJ52
        Dim Transacao_A As New List(Of clsListaJ)

        ' The O and N lots follow the same pattern. transacaoO and transacaoN are refilled per
        ' row, and new ListaO or ListaN objects made from them are added to Transacao_O or
        ' Transacao_N.
        Dim loteO As New LoteO
        Dim transacaoO As New ListaO
        Dim SegmentoO As New SegmentoO
        Dim Transacao_O As New List(Of ListaO)

        Dim loteN As New LoteN
        Dim transacaoN As New ListaN
        Dim SegmentoN As New SegmentoN
        Dim Transacao_N As New List(Of ListaN)

        ' These are the tax attachments for segment N. They stay Nothing until a row with form 17,
        ' 18, 16 or 35 creates one. Each keeps its last value for later rows, and all three are
        ' passed to GetSegmentoN together.
        Dim AnexoC As AnexoC17 = Nothing
        Dim AnexoC512 As AnexoC16_18 = Nothing
        Dim AnexoC3 As AnexoC35 = Nothing

        ' These hold the company, the company address, the debit account, the TED payee account
        ' and the file information. Except for contaAprovTed, they are filled once from the first
        ' recordset row, before the loop starts.
        Dim Empresa As New dalroLor_DDA.Entidade.clsEmpresa
        Dim enderecoEmp As New dalroLor_DDA.Entidade.clsEndereco
        Dim Conta_ON As New dalroLor_DDA.ContaBancaria.clsConta
        Dim contaAprovTed As New dalroLor_DDA.ContaBancaria.clsConta
        Dim infomacaoArquivo As New clsInformacaoDoArquivo

        ' These two values are given to contaAprovTed.CamaraCentralizadora by the TED value rule
        ' in the segment A path. Concessionaria is used for values up to 4999.99 and Contingencia
        ' for values above that.
        Dim Contingencia As Integer = 18
        Dim Concessionaria As Integer = 700
        Dim codigoFinalidadeTED As String = String.Empty
        Dim FinalidadeDOC As String = String.Empty
        Dim valorPagamento As Double
        Dim nomeArquivo As String = String.Empty
        ' controleHaderEmp carries the bank number with lot and record 0; it is used for the file
        ' header and the J52 segments. controleSegmentosBJE carries lot 0 and record 1 for each
        ' lot header. controleDevedor is the control handed to the J, O, N and B segments, which
        ' set its Registro to 3.
        Dim controleHaderEmp As New clsControle
        Dim controleSegmentosBJE As New clsControle
        Dim controleDevedor As New clsControle
        ' servicoDDA describes the lot service: operation, payment type, form and layout. It goes
        ' into New clsServicoLote every time a lot header is built. servicoDDA_Header holds the
        ' segment code and movement fields given to the J and O segments.
        Dim servicoDDA As New clsServicoLote
        Dim servicoDDA_Header As New clsServico
        ' These are the builders for the J52 parties and the segment A credit. For each row,
        ' entidadeFornecedor is refilled three times: with supplier data, then company data, then
        ' blank data.
        Dim entidadeFornecedor As New clsFornecedor
        Dim entidade As New clsEntidade
        Dim enderecoEntidade As New clsEndereco
        Dim credito As New clsCredito
        ' Segmento_AA accumulates the TED payee account, the finality code and the credit, and
        ' Segmento_A is rebuilt from it for each segment A row. Because Segmento_AA lives across
        ' rows, a field set for one row stays until another row overwrites it.
        Dim Segmento_AA As New clsSegmentoA
        ' Payment forms in this list are kept out of the barcode path even when the row has a
        ' barcode or a typed line. They fall through to the segment A path instead. For example,
        ' form "41" with a barcode goes to segment A, unless the bank is 237, in which case it
        ' adds nothing there.
        Dim lstModalidades As New List(Of String) From {"01", "03", "07", "41", "43", "35"}

        Try
            ValidarCampoCarteiraEContaCorrente()

#Disable Warning BC42016 ' Conversão de "System.DBNull" para "String".
            ' An empty path shows the text box's Tag as the error message and stops before
            ' anything is stored in the database.
            If txt_Caminho_Arquivo.Text = "" Then
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "String".
                txt_Caminho_Arquivo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Caminho_Arquivo, txt_Caminho_Arquivo.Tag, ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Clears any earlier path error, so the ErrorProvider scan below only blocks on
                ' other controls.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Caminho_Arquivo, "", ErrorIconAlignment.MiddleLeft)
            End If

            'Verificando se o diretório existe
            Try
                ' Creates the output folder when it is missing. A failure here is only reported
                ' and the run continues. A bad folder then shows up later, when CriarArquivo fails
                ' and its handler shows the error message.
                If Not IO.Directory.Exists(txt_Caminho_Arquivo.Text) Then
                    IO.Directory.CreateDirectory(txt_Caminho_Arquivo.Text)
                End If

            Catch ex As Exception
                Trata_Erros(ex.Message & vbNewLine & _
                                                     "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            End Try

            ' Blocks the run while any control on the form still carries an ErrorProvider message,
            ' and moves the focus to such a control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' With an empty grid, the method skips everything below and returns without a message.
            If dgv_Titulos.RowCount > 0 Then
                Dim TemParcelasSelecionadas As Boolean = False
                Dim incremento As Integer = 0

                ' Writes each grid row's X_GEROU_DDA tick back into the temporary table by CD_ID,
                ' as 1 or 0 via Convert.ToInt32. Every later query selects the rows to pay with
                ' X_GEROU_DDA = 1 in that table, not from the grid, so this step must come first.
                For incremento = 0 To dgv_Titulos.RowCount - 1
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_DDA_REMESSA SET X_GEROU_DDA = " & CStr(Convert.ToInt32(dgv_Titulos.Rows(incremento).Cells("X_GEROU_DDA").Value)) & " WHERE CD_ID = " & dgv_Titulos.Rows(incremento).Cells("CD_ID").Value)

                    TemParcelasSelecionadas = TemParcelasSelecionadas OrElse dgv_Titulos.Rows(incremento).Cells("X_GEROU_DDA").Value
                    ' cnt counts the ticked rows. For example, three ticked rows out of ten give
                    ' cnt = 3, and a count of zero stops the run below.
                    cnt += If(dgv_Titulos.Rows(incremento).Cells("X_GEROU_DDA").Value, 1, 0)
                Next

                ' Runs only after every row's tick has been stored in the temporary table.
                Atualiza_Titulos_Gerados()

                If cnt = 0 Then
                    MsgBox("Nenhum Lançamento foi selecionado." + vbNewLine + _
                           "Selecione os pagamentos para gerar a remessa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Takes the company bank number from a ticked row of the current user. The whole
                ' file is generated for this one bank, and BancosDisponiveis decides just below
                ' whether that bank is allowed.
                NrBanco = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO_EMPRESA", "TMP_FINANCEIRO_DDA_REMESSA", "X_GEROU_DDA = 1  AND CD_USUARIO = " + CStr(Codigo_Usuario), "", "")

                'validando banco emitente:
                If BancosDisponiveis(NrBanco) = False Then
                    MsgBox("O Banco:. " & NrBanco & " - " & NomeBanco & " não está habilitado para a geração do arquivo remessa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Checa_Codigos_Barra_Linha_Digitavel returns a message text. Any non-empty text
                ' stops the run before the recordset is opened, and is shown to the user.
                Mensagem = Checa_Codigos_Barra_Linha_Digitavel()

                If Not String.IsNullOrEmpty(Mensagem) Then
                    MsgBox(Mensagem + vbNewLine + "Corrija os dados para gerar a remessa.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                'Capturando informações dos Boletos a Gerar DA
                Dim TabelaBoleto As New ADODB.Recordset
                Dim strBoletos = ""
                Dim formaPagamento As String = String.Empty

                ' DoEvents lets the status bar text repaint before the long recordset loop starts.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivo de Remessa."
                Application.DoEvents()
                With TabelaBoleto
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount hold the real number of rows, which
                    ' the RecordCount > 0 test below relies on. The query returns only rows ticked
                    ' by the current user.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    strBoletos = "SELECT * FROM DBO.TMP_FINANCEIRO_DDA_REMESSA WHERE (CD_USUARIO = " + CStr(Codigo_Usuario) + ") AND X_GEROU_DDA = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TabelaBoleto, strBoletos)

                    strBoletos = String.Empty

                    If TabelaBoleto.RecordCount > 0 Then

                        Dim verificaCasoDUP As Boolean = False

                        ' verificaCasoDUP is True when any ticked row of this user has
                        ' CD_BACEN_EMPRESA 66, or a barcode or typed line starting with "341". It
                        ' is used to choose form 30 and layout 20 for the first row's service.
                        If Busca_Count("TMP_FINANCEIRO_DDA_REMESSA", "(CD_USUARIO = " + CStr(Codigo_Usuario) + ") AND (X_GEROU_DDA = 1) AND ((CD_BACEN_EMPRESA = 66) OR (SUBSTRING(DS_CODIGO_BARRA, 1, 3) = '341' OR SUBSTRING(DS_LINHA_DIGITAVEL,1,3) = '341'))") > 0 Then
                            verificaCasoDUP = True
                        End If

                        Dim verificaTrtibutos As Boolean = False

                        ' verificaTrtibutos is True when any ticked row has a barcode or typed
                        ' line starting with "001". It only affects the form chosen in the
                        ' first-row service block.
                        If Busca_Count("TMP_FINANCEIRO_DDA_REMESSA", "(CD_USUARIO = " + CStr(Codigo_Usuario) + ") AND (X_GEROU_DDA = 1) AND (SUBSTRING(DS_CODIGO_BARRA, 1, 3) = '001' OR SUBSTRING(DS_LINHA_DIGITAVEL,1,3) = '001')") > 0 Then
                            verificaTrtibutos = True
                        End If

                        ' formaPagamento is read here from the first selected row, and read again
                        ' from each row at the start of the loop. Every row is therefore routed by
                        ' its own value: the service settings at 285 and 312, the lstModalidades
                        ' check at 331, and the segment O, J, N and A choices.
                        formaPagamento = CType(.Fields("DS_FORMA_PAGAMENTO_DDA").Value, String)


                        ' When either NrBanco or the header control has no bank yet, NrBanco is
                        ' replaced by the formatted bank number of the first row. That value is
                        ' stored in controleHaderEmp with lot and record 0, for the file header.
                        If String.IsNullOrEmpty(NrBanco) Or String.IsNullOrEmpty(controleHaderEmp.NrBanco) Then
                            NrBanco = Utils.formataNrBanco(CType(.Fields("NR_BANCO_EMPRESA").Value, String))
                            NomeBanco = CType(.Fields("DS_BANCO_EMPRESA").Value, String)

                            controleHaderEmp.NrBanco = NrBanco
                            controleHaderEmp.Lote = 0
                            controleHaderEmp.Registro = 0

                        End If


                        ' A null NR_CONVENIO_DDA on the first row closes the recordset and stops
                        ' the whole run. Later rows are not checked for it, because the agreement
                        ' number is read only here.
                        If Not IsDBNull(.Fields("NR_CONVENIO_DDA").Value) Then

                            Empresa.NrConvenio = CType(.Fields("NR_CONVENIO_DDA").Value, String)

                        Else
                            MsgBox("Não existe convênio vinculado a carteira autal." + vbNewLine + "Verifique o cadsatro da Carteira ." + txt_Carteira.Text, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            .Close()
                            Exit Sub
                        End If

                        'carregando as informações da empresa emissora da Nota:
                        Empresa.NomeEntidadeEmpresa = CType(.Fields("DS_NOME_ENTIDADE_EMPRESA").Value, String)
                        ' Company and account data come only from the first row and are reused for
                        ' every row. All ticked rows therefore go out under one company and one
                        ' debit account.
                        Empresa.NrCpfCnpjEntidadeEmpresa = CType(.Fields("NR_CNPJ_EMPRESA").Value, String)
                        Empresa.Nome = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                        Empresa.NrCpfCnpj = CType(.Fields("NR_CPFCNPJ_EMPRESA").Value, String)
                        Empresa.Informacao = "" 'Não mapeado
                        Conta_ON.NrBanco = NrBanco
                        Conta_ON.NomeBanco = CType(.Fields("DS_BANCO_EMPRESA").Value, String)
                        Conta_ON.NrAgencia = CType(.Fields("NR_AGENCIA_EMPRESA").Value, String)
                        Conta_ON.DVAgencia = CType(.Fields("NR_AGENCIA_DV_EMPRESA").Value, String)
                        ' These conversions run outside the per-row handler. A null or non-numeric
                        ' field here reaches the outer handler and ends the whole run, not just
                        ' one row.
                        Conta_ON.NrConta = CType(.Fields("NR_CONTACORRENTE_EMPRESA").Value, Long)
                        Conta_ON.DVConta = CType(.Fields("NR_CONTACORRENTE_DV_EMPRESA").Value, String)

                        ' When CD_OPERACAO is null, the operation is taken from ValidarCnpjCpf
                        ' applied to the company's CPF/CNPJ.
                        If Not IsDBNull(.Fields("CD_OPERACAO").Value) Then
                            Conta_ON.Operacao = CType(.Fields("CD_OPERACAO").Value, String)
                        Else
                            Conta_ON.Operacao = ValidarCnpjCpf(Empresa.NrCpfCnpj)
                        End If

                        ' DS_PARAM_MOVIMENTO is optional. When it is null, ParametroMovimento is
                        ' left as the account object holds it.
                        If Not IsDBNull(.Fields("DS_PARAM_MOVIMENTO").Value) Then
                            Conta_ON.ParametroMovimento = CType(.Fields("DS_PARAM_MOVIMENTO").Value, String)
                        End If

                        Empresa.NrCpfCnpj = CType(.Fields("NR_CPFCNPJ_EMPRESA").Value, String)
                        Empresa.NrConvenio = CType(.Fields("NR_CONVENIO_DDA").Value, String)
                        Empresa.Nome = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                        Empresa.Informacao = "" 'Não mapeado
                        enderecoEmp.Logradouro = CType(.Fields("DS_ENDERECO_EMPRESA").Value, String)
                        ' NR_NUMERO_EMPRESA must convert to Integer. A null value raises an
                        ' exception here, outside the row handler, and ends the run.
                        enderecoEmp.Numero = CType(.Fields("NR_NUMERO_EMPRESA").Value, Integer)

                        If Not IsDBNull(.Fields("DS_COMPLEMENTO_EMPRESA").Value) Then
                            enderecoEmp.Complemento = CType(.Fields("DS_COMPLEMENTO_EMPRESA").Value, String)
                        End If

                        enderecoEmp.Bairro = CType(.Fields("DS_BAIRRO_EMPRESA").Value, String)
                        enderecoEmp.Cidade = CType(.Fields("DS_CIDADE_EMPRESA").Value, String)
                        enderecoEmp.CEP = CType(.Fields("NR_CEP_EMPRESA").Value, String)
                        enderecoEmp.UF = CType(.Fields("DS_UF_EMPRESA").Value, String)

                        ' The file information is type 1 and sequence 1 on every run, with the
                        ' file date parsed from the first row's DT_GEROU_DDA.
                        infomacaoArquivo.TipoDoArquivo = 1
                        infomacaoArquivo.DataDoArquivo = Date.Parse(CStr(.Fields("DT_GEROU_DDA").Value))
                        infomacaoArquivo.NrSequencia = 1

#Disable Warning BC42016 ' Conversão de "String" para "Integer".
                        ' Walks all ticked rows in recordset order. One row can add entries to
                        ' more than one lot list; for example, a bank 104 row can add to J or O,
                        ' to A and to N.
                        While Not .EOF
#Enable Warning BC42016 ' Conversão de "String" para "Integer".
                            ' This is the per-row handler. An exception is reported through
                            ' Trata_Erros and the rest of that row is skipped, while the MoveNext
                            ' placed after this block still advances. An Exit Sub inside, by
                            ' contrast, ends the whole run.
                            Try
                                ' The form is read again for each row, so all routing below uses
                                ' this row's value. The service settings in the first-row block
                                ' use the first row's value.
                                formaPagamento = CType(.Fields("DS_FORMA_PAGAMENTO_DDA").Value, String)
                                If Not loteDevido Then
                                    'Avaliar valor do pagamento DA para ver qual sevico usar 

                                    header.Controle = New clsControle(controleHaderEmp)
                                    ' The header is filled once, on the first row, from objects
                                    ' built from the shared builders. The bank 104 block later
                                    ' writes the branch CNPJ straight into header.Empresa.
                                    header.Servico = New clsServico(servicoDDA_Header)
                                    header.Empresa = New clsEmpresa(Empresa)
                                    header.Conta = New clsConta(Conta_ON)
                                    header.InfoArquivo = New clsInformacaoDoArquivo(infomacaoArquivo)


                                    ' The lot header control uses the bank number, lot 0 and
                                    ' record 1.
                                    controleSegmentosBJE.NrBanco = NrBanco
                                    controleSegmentosBJE.Lote = 0
                                    controleSegmentosBJE.Registro = 1


                                    ' These are the defaults for the lot service: operation "C"
                                    ' and payment type "20". Tax-style forms switch the type to
                                    ' "22" per row below.
                                    servicoDDA.TipoOperacao = "C"
                                    servicoDDA.TipoPagamento = "20"

#Disable Warning BC42016 ' Conversão de "System.DBNull" para "Boolean".
                                    ' First-row form choice. With X_UTILIZA_CC_ENTIDADE set, the
                                    ' row's form is used, or 1 when the form is blank. Otherwise
                                    ' the form is 30 when either bank check above matched,
                                    ' replaced by the row's own form when one is stored; if
                                    ' neither check matched, it is 31. Example: no
                                    ' supplier-account flag, a ticked "001" barcode and a blank
                                    ' form give 30.
                                    If .Fields("X_UTILIZA_CC_ENTIDADE").Value = True Then
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "Boolean".
                                        servicoDDA.FormaPagamento = If(Not IsDBNull(formaPagamento) AndAlso Trim(formaPagamento) <> "", Integer.Parse(formaPagamento), 1)
                                    ElseIf verificaCasoDUP Or verificaTrtibutos Then
                                        'CC BB (GERANDO TED E OUTROS PARA NÃO VIRAR DOC)
                                        servicoDDA.FormaPagamento = 30
                                        If Not IsDBNull(formaPagamento) Then
                                            If Not String.IsNullOrEmpty(formaPagamento) Then
                                                servicoDDA.FormaPagamento = Integer.Parse(formaPagamento)
                                            End If
                                        End If
                                    Else

                                        servicoDDA.FormaPagamento = 31

                                    End If

                                    ' Layout 20 is used only when verificaCasoDUP matched, and 22
                                    ' otherwise. The segment N lot header later raises 20 to 22
                                    ' for its own lot.
                                    If verificaCasoDUP Then
                                        servicoDDA.LayoutLote = 20
                                    Else

                                        servicoDDA.LayoutLote = 22
                                    End If

                                    ' From here on, the header and the first-row service choice
                                    ' are not repeated for later rows.
                                    loteDevido = True
                                End If

                                ' These forms force the service to payment type "22", layout 22
                                ' and the row's own form. Since servicoDDA lives across rows,
                                ' these values remain for later rows too. Example: a row with form
                                ' "17" followed by one with "31" leaves the second row's service
                                ' with type 22, layout 22 and form 17, unless a later branch sets
                                ' the form again.
                                If (New String() {"16", "18", "22", "91", "17", "35", "19", "25", "27"}).Contains(formaPagamento) Then
                                    servicoDDA.TipoPagamento = "22"
                                    servicoDDA.LayoutLote = 22
                                    servicoDDA.FormaPagamento = Convert.ToInt32(formaPagamento)
                                End If

                                'headers
                                headerLote.Controle = New clsControle(controleSegmentosBJE)
                                ' The lot header is rebuilt for every row from the current
                                ' service, company, account and address. The J, O, N and A lots
                                ' each end up with the header of the last row that reached them.
                                headerLote.ServicoLote = New clsServicoLote(servicoDDA)
                                headerLote.Empresa = New clsEmpresa(Empresa)
                                headerLote.Conta = New clsConta(Conta_ON)
                                headerLote.Endereco = New clsEndereco(enderecoEmp)

                                'DADOS DO APROVEITADOR DE CREDITO E FAVORECIDO
                                Dim ContaAprov As New clsConta 'Conta Favorecida do Beneficiário 
                                ' Both accounts are created fresh for every row, so supplier bank
                                ' data from one row cannot carry into the next through these two
                                ' objects.
                                Dim contaDDA As New clsConta 'Conta Pagadora do Tomador do Servico

                                'DADOS DO PAGADOR E CONTA DDA
#Disable Warning BC42016 ' Conversão de "System.DBNull" para "String".
                                ' This is the barcode path. It is taken when the row has a barcode
                                ' or a typed line, or the bank is 237, and its form is not in
                                ' lstModalidades. Other rows go to the segment A path below when
                                ' the bank is not 237. Bank 237 rows with a listed form add
                                ' nothing in either path.
                                If (Not IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Or Not IsDBNull(.Fields("DS_LINHA_DIGITAVEL").Value) Or NrBanco = 237) AndAlso Not lstModalidades.Contains(formaPagamento) Then
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "String".
                                    ' A barcode must be exactly 44 digits. Forty-four digits pass;
                                    ' a 47-digit typed line stored as a barcode fails, and so does
                                    ' any barcode containing a space or a dot. A failure stops the
                                    ' whole run with no file written.
                                    If Not IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Then
                                        CodigoBarras = CType(.Fields("DS_CODIGO_BARRA").Value, String)
                                        Boleto = Regex.IsMatch(CodigoBarras, "(^[0-9]{44}$)")
                                        SegmentoJ.CodigoBarras = CodigoBarras
                                        SegmentoO.CodigoBarras = CodigoBarras
                                        Dim nn = CodigoBarras.Length
                                        If Boleto = False Then
                                            MsgBox("Lançamento Nr:. " & .Fields("CD_LANCAMENTO").Value & ", Parcela:. " & .Fields("NR_PARCELA").Value & " está com o Código de Barras inválido." & vbNewLine & "Corrija os dados para gerar a remessa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                            .Close()
                                            Exit Sub
                                        End If
                                    ElseIf Not IsDBNull(.Fields("DS_LINHA_DIGITAVEL").Value) Then
                                        ' A typed line is checked by ValidarLinhaDigitavel and
                                        ' stored on both segments. It only becomes a barcode when
                                        ' it also passes the concessionária check below.
                                        LinhaDigitavel = CType(.Fields("DS_LINHA_DIGITAVEL").Value, String)
                                        Boleto = ValidarLinhaDigitavel(LinhaDigitavel)
                                        SegmentoJ.NrLinhaDigitavel = LinhaDigitavel
                                        ' A typed line passing the concessionária check becomes a
                                        ' 44-character barcode. Spaces, dots and dashes are
                                        ' removed, then the characters at indices 0–3, 11, 33–35,
                                        ' 4–10, 12–15, 36–47, 17–18, 19 and 21–30 are joined in
                                        ' that order (4+1+3+7+4+12+2+1+10 = 44). The cleaned line
                                        ' therefore needs at least 48 characters.
                                        If ValidarLinhaDigitavelConcessionaria(LinhaDigitavel) Then
                                            Dim linha = LinhaDigitavel.Replace(" ", "").Replace(".", "").Replace("-", "")
                                            SegmentoJ.CodigoBarras = linha.Substring(0, 4) + linha.Substring(11, 1) + linha.Substring(33, 3) + linha.Substring(4, 7) + linha.Substring(12, 4) + linha.Substring(36, 12) + linha.Substring(17, 2) + linha.Substring(19, 1) + linha.Substring(21, 10)
                                        End If
                                        SegmentoO.NrLinhaDigitavel = LinhaDigitavel
                                        Dim nn = LinhaDigitavel.Length
                                        ' A failed typed-line check stops the run only when the
                                        ' line does not start with "8" and the form stored for the
                                        ' lançamento is neither "35" nor "11". And evaluates all
                                        ' four tests, so both lookups run every time this
                                        ' condition is reached.
                                        If Boleto = False And LinhaDigitavel.Substring(0, 1) <> "8" And TemporariaDdaRemessaServico.BuscarFormaPagamentoDDA(CStr(TabelaBoleto.Fields("CD_LANCAMENTO").Value)) <> "35" And TemporariaDdaRemessaServico.BuscarFormaPagamentoDDA(CStr(TabelaBoleto.Fields("CD_LANCAMENTO").Value)) <> "11" Then
                                            MsgBox("Lançamento Nr:. " & .Fields("CD_LANCAMENTO").Value & ", Parcela:. " & .Fields("NR_PARCELA").Value & " está com a Linha Digitável inválida." & vbNewLine & "Corrija os dados para gerar a remessa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                            .Close()
                                            Exit Sub
                                        End If
                                    End If

                                    ' The J, O and N segments all receive controleDevedor and
                                    ' record type 3. The same steps are repeated in the later
                                    ' blocks for the same row.
                                    SegmentoJ.Controle = controleDevedor
                                    SegmentoO.Controle = controleDevedor
                                    SegmentoN.Controle = controleDevedor

                                    SegmentoJ.Controle.Registro = 3
                                    SegmentoO.Controle.Registro = 3
                                    SegmentoN.Controle.Registro = 3
                                    ' SeuNumero carries the CD_ID of the temporary-table row in
                                    ' all three segments, and NossoNumero is left empty.
                                    SegmentoJ.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoO.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoN.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoJ.NossoNumero = ""
                                    SegmentoO.NossoNumero = ""
                                    SegmentoN.NossoNumero = ""

                                    ' The J and O segments get segment code "J" and movement type
                                    ' 0 through servicoDDA_Header.
                                    servicoDDA_Header.Segmento = "J"
                                    servicoDDA_Header.TipoMovimento = 0

                                    ' The movement code is read from the carteira typed in
                                    ' txt_Carteira, once per row. Val turns a non-numeric carteira
                                    ' text into 0 before the query runs.
                                    servicoDDA_Header.CodigoMovimento = CInt(retornarValorConsulta(Of String)($"SELECT NR_CODIGO_MOVIMENTO FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {Val(txt_Carteira.Text)}", Nothing, False))

                                    ' The payment value comes from VL_PARCELA, the title value
                                    ' from VL_SALDO and the discount from VL_DESCONTO_CALCULADO.
                                    SegmentoJ.ValorPagamento = CType(.Fields("VL_PARCELA").Value, Double)
#Disable Warning BC42016 ' Conversão de "Double" para "Integer".
                                    SegmentoO.ValorPago = CType(.Fields("VL_PARCELA").Value, Double)
#Enable Warning BC42016 ' Conversão de "Double" para "Integer".
#Disable Warning BC42016 ' Conversão de "Double" para "Integer".
                                    SegmentoJ.Desconto = CType(.Fields("VL_DESCONTO_CALCULADO").Value, Double)
#Enable Warning BC42016 ' Conversão de "Double" para "Integer".
#Disable Warning BC42016 ' Conversão de "System.DBNull" para "Double".
                                    ' Additions are interest plus fine, summed as Decimal and then
                                    ' turned into Double. So 1.10 plus 2.20 gives exactly 3.3 in
                                    ' the sum. A null in either field makes Convert.ToDecimal
                                    ' throw, which skips the row.
                                    SegmentoJ.Acrescimos = Convert.ToDouble(Convert.ToDecimal(.Fields("VL_JUROS_CALCULADO").Value) + Convert.ToDecimal(.Fields("VL_MULTA_CALCULADO").Value))
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "Double".
                                    SegmentoJ.NomeFavorecido = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                                    SegmentoJ.NomeCedente = CType(.Fields("DS_FORNECEDOR").Value, String)
                                    SegmentoO.NomeCedente = CType(.Fields("DS_FORNECEDOR").Value, String)
                                    SegmentoJ.NrCpfCnpjCedente = CType(.Fields("NR_CPFCNPJ_FORNECEDOR").Value, String)
                                    ' The due date is parsed and turned back into text with CStr,
                                    ' which uses the current culture's date format.
                                    SegmentoJ.DataDeVencimento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)))
                                    SegmentoJ.ValorTitulo = Convert.ToDouble(.Fields("VL_SALDO").Value)
                                    SegmentoO.DataDeVencimento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)))

#Disable Warning BC42016 ' Conversão de "System.DBNull" para "Boolean".
                                    ' Savings-account flag: True gives ContaFornecedor 2, anything
                                    ' else gives 1.
                                    If .Fields("X_CONTA_POUPANCA").Value = True Then
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "Boolean".
                                        SegmentoJ.ContaFornecedor = 2
                                    Else
                                        SegmentoJ.ContaFornecedor = 1
                                    End If

                                    'Servicos
                                    SegmentoJ.Servico = New clsServico(servicoDDA_Header)
                                    ' Both segments get a service built from servicoDDA_Header.
                                    ' The J52 segment instead takes its control from
                                    ' controleHaderEmp, with lot and record 0, unlike the J
                                    ' segment itself.
                                    SegmentoO.Servico = New clsServico(servicoDDA_Header)

                                    'Controle do(a) Remetente
                                    SegmentoJ52.Controle = New clsControle(controleHaderEmp)

                                    ' The payment date is DT_PAGAMENTO when it is a date, else
                                    ' DT_VENCIMENTO. When neither is a date, the segments keep the
                                    ' date of an earlier row.
                                    If IsDate(.Fields("DT_PAGAMENTO").Value) Then
                                        SegmentoJ.DatadePagamento = Date.Parse(CStr(TabelaBoleto.Fields("DT_PAGAMENTO").Value)).ToString
                                        SegmentoO.DatadePagamento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_PAGAMENTO").Value)))

                                    ElseIf IsDate(.Fields("DT_VENCIMENTO").Value) Then
                                        SegmentoJ.DatadePagamento = Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)).ToString
                                        SegmentoO.DatadePagamento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)))
                                    End If

                                    ' Supplier account fields are copied only when present;
                                    ' otherwise the new ContaAprov keeps its own defaults.
                                    If Not IsDBNull(.Fields("NR_AGENCIA_FORNECEDOR").Value) Then
                                        ContaAprov.Nr_Agencia = CType(.Fields("NR_AGENCIA_FORNECEDOR").Value, String)
                                    End If

                                    If Not IsDBNull(.Fields("NR_CONTA_FORNECEDOR").Value) Then
                                        ContaAprov.Nr_Conta = CType(.Fields("NR_CONTA_FORNECEDOR").Value, String)
                                    End If

                                    If Not IsDBNull(.Fields("NR_DV").Value) Then
                                        ContaAprov.DVConta = CType(.Fields("NR_DV").Value, String)
                                    End If

                                    If Not IsDBNull(.Fields("NR_MODALIDADE_PAGAMENTO").Value) Then
                                        ContaAprov.Modalidade_Pagamento = CType(.Fields("NR_MODALIDADE_PAGAMENTO").Value, String)
                                    End If

                                    If Not IsDBNull(.Fields("NR_BANCO_FORNECEDOR").Value) Then
                                        ContaAprov.Nr_Bacen = CType(.Fields("NR_BANCO_FORNECEDOR").Value, String)
                                    End If

                                    ' Without NR_BANCO_FORNECEDOR, the supplier bank is the first
                                    ' three characters of the barcode, or of the typed line when
                                    ' there is no barcode. For example, a barcode starting "1234"
                                    ' gives "123".
                                    If ContaAprov.Nr_Bacen = "" Then
                                        If IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Then
                                            If Not IsDBNull(.Fields("DS_LINHA_DIGITAVEL").Value) Then
                                                ContaAprov.Nr_Bacen = (.Fields("DS_LINHA_DIGITAVEL").Value).SubString(0, 3)
                                            End If
                                        ElseIf Not IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Then
                                            ContaAprov.Nr_Bacen = (.Fields("DS_CODIGO_BARRA").Value).SubString(0, 3)
                                        End If
                                    End If

                                    ' The debit account number is this row's company current
                                    ' account.
                                    If Not IsDBNull(.Fields("NR_CONTACORRENTE_EMPRESA").Value) Then
                                        contaDDA.Nr_Conta = CType(.Fields("NR_CONTACORRENTE_EMPRESA").Value, String)
                                    End If

                                    ' Cedente data is the supplier, with street, number,
                                    ' complement, district and CEP. City and UF are sent empty.
                                    Entidade.Nome = CType(.Fields("DS_FORNECEDOR").Value, String)
#Disable Warning BC42016 ' Conversão de "String" para "Long".
                                    Entidade.NrCpfCnpj = CType(.Fields("NR_CPFCNPJ_FORNECEDOR").Value, String)
#Enable Warning BC42016 ' Conversão de "String" para "Long".

                                    enderecoEntidade.Logradouro = CType(.Fields("DS_ENDERECO_FORNECEDOR").Value, String)
                                    enderecoEntidade.Numero = CType(.Fields("NR_NUMERO_FORNECEDOR").Value, Integer)
                                    If IsDBNull(.Fields("DS_COMPLEMENTO_FORNECEDOR").Value) Then
                                        enderecoEntidade.Complemento = ""
                                    Else
                                        enderecoEntidade.Complemento = CType(.Fields("DS_COMPLEMENTO_FORNECEDOR").Value, String)
                                    End If
                                    enderecoEntidade.Bairro = CType(.Fields("DS_BAIRRO_FORNECEDOR").Value, String)
                                    enderecoEntidade.Cidade = ""
                                    enderecoEntidade.CEP = CType(.Fields("NR_CEP_FORNECEDOR").Value, String)
                                    enderecoEntidade.UF = ""

                                    ' The cedente is built from entidadeFornecedor before the same
                                    ' builders are refilled with company data.
                                    entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)
                                    entidadeFornecedor.DadosResidenciais = New clsEndereco(enderecoEntidade)

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    SegmentoJ52.Cedente = New clsFornecedor(entidadeFornecedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                    ' Sacado data is the company with its full address, plus the
                                    ' entity name and CNPJ from DS_NOME_ENTIDADE_EMPRESA and
                                    ' NR_CNPJ_EMPRESA. When the company complement is null, the
                                    ' supplier complement set just above stays in place.
                                    Entidade.Nome = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                                    Entidade.NrCpfCnpj = CType(.Fields("NR_CPFCNPJ_EMPRESA").Value, String)
                                    enderecoEntidade.Logradouro = CType(.Fields("DS_ENDERECO_EMPRESA").Value, String)
                                    enderecoEntidade.Numero = CType(.Fields("NR_NUMERO_EMPRESA").Value, Integer)
                                    If Not IsDBNull(.Fields("DS_COMPLEMENTO_EMPRESA").Value) Then
                                        enderecoEntidade.Complemento = CType(.Fields("DS_COMPLEMENTO_EMPRESA").Value, String)
                                    End If
                                    enderecoEntidade.Bairro = CType(.Fields("DS_BAIRRO_EMPRESA").Value, String)
                                    enderecoEntidade.Cidade = CType(.Fields("DS_CIDADE_EMPRESA").Value, String)
                                    enderecoEntidade.CEP = CType(.Fields("NR_CEP_EMPRESA").Value, String)
                                    enderecoEntidade.UF = CType(.Fields("DS_UF_EMPRESA").Value, String)

                                    'OBSERVAÇÂO: ALTERAR PARA COMANDO DA DBO
                                    entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)
                                    entidadeFornecedor.DadosResidenciais = New clsEndereco(enderecoEntidade)
                                    entidadeFornecedor.DadosPessoais.NomeEntidadeEmpresa = CType(.Fields("DS_NOME_ENTIDADE_EMPRESA").Value, String)
                                    entidadeFornecedor.DadosPessoais.NrCpfCnpjEntidadeEmpresa = CType(.Fields("NR_CNPJ_EMPRESA").Value, String)

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    SegmentoJ52.Sacado = New clsFornecedor(entidadeFornecedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                    ' Clearing Entidade and enderecoEntidade produces an empty
                                    ' sacador and leaves both builders blank for their next use.
                                    Entidade.Nome = ""
                                    Entidade.NrCpfCnpj = ""
                                    enderecoEntidade.Logradouro = ""
                                    enderecoEntidade.Numero = 0
                                    enderecoEntidade.Complemento = ""
                                    enderecoEntidade.Bairro = ""
                                    enderecoEntidade.Cidade = ""
                                    enderecoEntidade.CEP = ""
                                    enderecoEntidade.UF = ""

                                    'OBSERVAÇÂO: ALTERAR PARA COMANDO DA DBO

                                    entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)
                                    entidadeFornecedor.DadosResidenciais = New clsEndereco(enderecoEntidade)

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    SegmentoJ52.Sacador = New clsFornecedor(entidadeFornecedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                    ' Concessionária forms and forms 19 and 16 under
                                    ' CODIGO_BANCO_ITAU become a segment O, with the lot service
                                    ' switched to the row's form. Any other form except 45 becomes
                                    ' a segment J with its J52. The comparison with 45 converts
                                    ' the form to a number, so an empty or non-numeric form throws
                                    ' and skips the row.
                                    If (formaPagamento = PAGAMENTO_CONCESSIONARIA OrElse formaPagamento = "19" OrElse formaPagamento = "16") And NrBanco = CODIGO_BANCO_ITAU Then
#Disable Warning BC42016 ' Conversão de "System.DBNull" para "String".
                                        ' A null NR_DOCUMENTO cannot convert to String. It throws
                                        ' here and the row adds no segment O.
                                        Dim NrDocumento As String = CType(.Fields("NR_DOCUMENTO").Value, String)
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "String".

                                        servicoDDA.FormaPagamento = Integer.Parse(formaPagamento)
                                        headerLote.ServicoLote = New clsServicoLote(servicoDDA)
                                        loteO.HeaderLote = New clsHeaderDoLote(headerLote)
                                        loteO.HeaderLote.Conta = New clsConta(Conta_ON)

                                        ' GetSegmentoO builds the O transaction from the filled
                                        ' segment, the supplier account, the debit account and the
                                        ' document number.
                                        transacaoO.Transacao = GetSegmentoO(SegmentoO, ContaAprov, contaDDA, NrDocumento)
                                        Transacao_O.Add(New ListaO(transacaoO))

                                    ElseIf formaPagamento <> 45 Then

                                        ' The J lot header is replaced on each J row, so the lot
                                        ' ends with the last J row's header.
                                        loteJ.headerLote = New clsHeaderDoLote(headerLote)
                                        loteJ.headerLote.Conta = New clsConta(Conta_ON)

                                        ' A new clsListaJ made from transacao is what gets added
                                        ' to the list, and transacao itself is refilled on the
                                        ' next J row.
                                        transacao.Transacao = New clsSegmentoJ(SegmentoJ)
                                        transacao.Transacao.ContaFavorecido = New clsConta(ContaAprov)
                                        transacao.Transacao.ContaDDA = New clsConta(contaDDA)


                                        transacao.Complemento = New clsSegmentoJ52(SegmentoJ52)
                                        Transacao_A.Add(New clsListaJ(transacao))
                                    End If

                                ElseIf NrBanco <> 237 Then
                                    'Segmento A
                                    If Not IsDBNull(.Fields("NR_BANCO_FORNECEDOR").Value) Or Not IsDBNull(.Fields("NR_AGENCIA_FORNECEDOR").Value) Or Not IsDBNull(.Fields("NR_CONTA_FORNECEDOR").Value) Or formaPagamento = 45 Then

#Disable Warning BC42016 ' Conversão de "System.DBNull" para "String".
                                        ' Segment A path for rows outside the barcode path. A
                                        ' segment A is added when the row has any of supplier
                                        ' bank, agency or account, or uses form 45. A row with
                                        ' none of these and another form adds nothing.
                                        Entidade.Nome = CType(.Fields("DS_FORNECEDOR").Value, String)
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "String".

#Disable Warning BC42016 ' Conversão de "System.DBNull" para "String".
                                        Entidade.NrCpfCnpj = CType(.Fields("NR_CPFCNPJ_FORNECEDOR").Value, String)
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "String".

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                        ' A missing bank, agency, account or check digit is sent
                                        ' as "0".
                                        If Not IsDBNull(.Fields("NR_BANCO_FORNECEDOR").Value) Then
                                            contaAprovTed.NrBanco = CType(.Fields("NR_BANCO_FORNECEDOR").Value, String)
                                        Else
                                            contaAprovTed.NrBanco = CStr(0)
                                        End If
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                        If Not IsDBNull(.Fields("NR_AGENCIA_FORNECEDOR").Value) Then
                                            contaAprovTed.Nr_Agencia = CType(.Fields("NR_AGENCIA_FORNECEDOR").Value, String)
                                        Else
                                            contaAprovTed.Nr_Agencia = CStr(0)
                                        End If

                                        If Not IsDBNull(.Fields("NR_CONTA_FORNECEDOR").Value) Then
                                            contaAprovTed.Nr_Conta = CType(.Fields("NR_CONTA_FORNECEDOR").Value, String)
                                        Else
                                            contaAprovTed.Nr_Conta = CStr(0)
                                        End If

                                        If Not IsDBNull(.Fields("NR_DV").Value) Then
                                            contaAprovTed.DVConta = CType(.Fields("NR_DV").Value, String)
                                        Else
                                            contaAprovTed.DVConta = CStr(0)
                                        End If

                                        ' TED value rule. It applies only when the supplier bank
                                        ' is known and differs from NrBanco. Values up to 4999.99
                                        ' get Concessionaria and finality "01"; larger values get
                                        ' Contingencia. For a same-bank supplier neither field is
                                        ' set, and both keep whatever an earlier row left.
                                        If Not IsDBNull(.Fields("VL_PARCELA").Value) Then

                                            valorPagamento = Utils.convertToDouble(CStr(.Fields("VL_PARCELA").Value))

                                            If Not IsDBNull(.Fields("NR_BANCO_FORNECEDOR").Value) Then
                                                If .Fields("NR_BANCO_FORNECEDOR").Value <> NrBanco Then


                                                    ' Example: 4999.99 gives 700 and finality "01",
                                                    ' while 5000.00 gives 18.
                                                    If valorPagamento <= 4999.99 Then

                                                        contaAprovTed.CamaraCentralizadora = Concessionaria

                                                        'selecionar códigoFinalidadeTed valor < 5000,00 
                                                        Segmento_AA.CodigoFinalidadeDOC = "01"

                                                    Else
                                                        contaAprovTed.CamaraCentralizadora = Contingencia


                                                    End If
                                                End If
                                            End If
                                        End If

                                        ' The payee account for segment A is built from
                                        ' contaAprovTed as it stands after the rule above.
                                        Segmento_AA.ContaFavorecido = New clsConta(contaAprovTed)

                                        'DADOS DO CREDITO E SEGMENT A
                                        credito.SeuNumero = CType(.Fields("CD_ID").Value, String)
#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                        ' The credit reference is CD_ID. The credit date is
                                        ' DT_PAGAMENTO, or DT_VENCIMENTO when that is null, both
                                        ' through Utils.extrairData.
                                        credito.DataPagamento = If(Not IsDBNull(.Fields("DT_PAGAMENTO").Value), Utils.extrairData(.Fields("DT_PAGAMENTO").Value),
                                                               Utils.extrairData(.Fields("DT_VENCIMENTO").Value))
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                        ' Currency code: "009" for form 45, "BRL" when the bank is
                                        ' CODIGO_BANCO_BRASIL, and "REA" otherwise.
                                        If formaPagamento = 45 Then
                                            credito.TipoMoeda = "009"
                                        ElseIf NrBanco = CODIGO_BANCO_BRASIL Then
                                            credito.TipoMoeda = "BRL"
                                        Else
                                            credito.TipoMoeda = "REA"
                                        End If

                                        ' Quantity, bank reference, real date and real value are
                                        ' sent as zero or empty. The credit value is VL_PARCELA.
                                        credito.QtdMoeda = 0
                                        'Se não houver códio de barra ou linha digitável, pega-se o valor da parcela:
#Disable Warning BC42016 ' Conversão de "System.DBNull" para "Double".
                                        credito.ValorPagamento = CType(.Fields("VL_PARCELA").Value, Double)
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "Double".
                                        credito.NossoNumero = ""
                                        credito.DataRealPagamento = ""
                                        credito.ValorRealPagamento = 0

                                        'Envio de TED
                                        Segmento_AA.Credito = New clsCredito(credito)

                                        'CARREGANDO INFORMAÇÕES DA ENTIDADE TOMADORA DO SERVIÇO
                                        enderecoEntidade.Logradouro = CType(.Fields("DS_ENDERECO_FORNECEDOR").Value, String)
                                        ' The payee address comes from the supplier fields,
                                        ' including the email when EMAIL_FORNECEDOR is not null.
                                        enderecoEntidade.Numero = CType(.Fields("NR_NUMERO_FORNECEDOR").Value, Integer)

                                        If IsDBNull(.Fields("DS_COMPLEMENTO_FORNECEDOR").Value) Then
                                            enderecoEntidade.Complemento = ""
                                        Else
                                            enderecoEntidade.Complemento = CType(.Fields("DS_COMPLEMENTO_FORNECEDOR").Value, String)
                                        End If

                                        enderecoEntidade.Bairro = CType(.Fields("DS_BAIRRO_FORNECEDOR").Value, String)
                                        enderecoEntidade.Cidade = CType(.Fields("DS_CIDADE_FORNECEDOR").Value, String)
                                        enderecoEntidade.CEP = CType(.Fields("NR_CEP_FORNECEDOR").Value, String)
                                        enderecoEntidade.UF = CType(.Fields("DS_UF_FORNECEDOR").Value, String)
                                        enderecoEntidade.Email = If(IsDBNull(TabelaBoleto.Fields("EMAIL_FORNECEDOR").Value), "", TabelaBoleto.Fields("EMAIL_FORNECEDOR").Value)


                                        entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)
                                        ' entidadeFornecedor's residential data takes the company
                                        ' address here, while enderecoEntidade feeds segment B
                                        ' below.
                                        entidadeFornecedor.DadosResidenciais = New clsEndereco(enderecoEmp)

                                        ' Segmento_A is rebuilt from Segmento_AA and takes its
                                        ' control from headerLoteA's current lot header.
                                        Segmento_A = New clsSegmentoA(Segmento_AA)
                                        Segmento_A.Controle = New clsControle(headerLoteA.headerLote.Controle)

                                        Segmento_A.Favorecido = New clsEntidade(Entidade)
                                        segmentoB = New clsSegmentoB


                                        segmentoB.Controle = New clsControle(controleDevedor)
                                        ' With CD_ENTIDADE_FAVORECIDO, the segment B payee and
                                        ' address come from ServicoSegmentoB lookups by that id.
                                        ' Otherwise they come from the row's supplier. The
                                        ' inscription type is then 2 when the supplier document
                                        ' has 14 digits once dots, dashes and slashes are removed,
                                        ' and 1 otherwise (an 11-digit document, for example).
                                        If Not IsDBNull(TabelaBoleto.Fields("CD_ENTIDADE_FAVORECIDO").Value) Then


                                            Dim SegB As New ServicoSegmentoB(_contexto)

                                            segmentoB.DadosFavorecido = SegB.PopulaDadosFavorecido(Convert.ToInt32(TabelaBoleto.Fields("CD_ENTIDADE_FAVORECIDO").Value))
                                            segmentoB.EnderecoFavorecido = SegB.PopulaDadosEnderecoFavorecido(Convert.ToInt32(TabelaBoleto.Fields("CD_ENTIDADE_FAVORECIDO").Value))

                                        Else
                                            segmentoB.DadosFavorecido.Nome = Entidade.Nome
                                            segmentoB.DadosFavorecido.NrCpfCnpj = Entidade.NrCpfCnpj
                                            segmentoB.DadosFavorecido.TipoInscricao = Entidade.TipoInscricao
                                            segmentoB.EnderecoFavorecido = New clsEndereco(enderecoEntidade)
                                            If Len(.Fields("NR_CPFCNPJ_FORNECEDOR").Value.ToString.Replace(".", "").Replace("-", "").Replace("/", "")) = 14 Then
                                                segmentoB.DadosFavorecido.TipoInscricao = 2
                                            Else
                                                segmentoB.DadosFavorecido.TipoInscricao = 1
                                            End If

                                        End If
                                        ' Form 45 also fills the Pix key type and key. A blank
                                        ' type leaves the key unset.
                                        If formaPagamento = 45 Then

                                            segmentoB.TipoChavePix = If(IsDBNull(.Fields("CD_TIPO_CHAVE").Value), "", .Fields("CD_TIPO_CHAVE").Value)

                                            If segmentoB.TipoChavePix <> "" Then

                                                If segmentoB.TipoChavePix <> 4 Then

                                                    segmentoB.ChavePix = If(IsDBNull(.Fields("DS_CHAVE_PIX").Value), "", .Fields("DS_CHAVE_PIX").Value.ToString.Replace("/", "").Replace("(", "").Replace(")", "").Replace("-", ""))
                                                    If Not segmentoB.ChavePix.Contains("@") Then
                                                        segmentoB.ChavePix = segmentoB.ChavePix.Replace(".", "")
                                                    End If
                                                Else
                                                    segmentoB.ChavePix = If(IsDBNull(.Fields("DS_CHAVE_PIX").Value), "", .Fields("DS_CHAVE_PIX").Value.ToString)

                                                End If

                                            End If
                                        End If

                                        ' headerLoteA takes the current lot header with the
                                        ' company account, so the A lot ends with the header of
                                        ' the last segment A row.
                                        headerLoteA.headerLote = New clsHeaderDoLote(headerLote)
                                        headerLoteA.headerLote = New clsHeaderDoLote(headerLote)
                                        headerLoteA.headerLote.Conta = New clsConta(Conta_ON)
                                        ' lote is refilled, and a new clsListaA made from it is
                                        ' appended.
                                        lote.Transacao = Segmento_A
                                        lote.Complemento = segmentoB
                                        Transacoes.Add(New clsListaA(lote))


                                    End If
                                End If

                                '*******************************************************************************************GRAVANDO ARQUIVO REMESSA ENVIO DDA

                                If NrBanco = CODIGO_BANCO_ITAU And formaPagamento = "45" Then


                                    'CONTROLE INICIAL:
                                    SegmentoJ.Controle = controleDevedor
                                    ' For CODIGO_BANCO_ITAU and form 45, this block refills the J,
                                    ' O and N fields and the J52 parties from the row. It runs
                                    ' after any segment A entry made above for the same row.
                                    SegmentoO.Controle = controleDevedor
                                    SegmentoN.Controle = controleDevedor

                                    SegmentoJ.Controle.Registro = 3
                                    SegmentoO.Controle.Registro = 3
                                    SegmentoN.Controle.Registro = 3
                                    SegmentoJ.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoO.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoN.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoJ.NossoNumero = ""
                                    SegmentoO.NossoNumero = ""
                                    SegmentoN.NossoNumero = ""

                                    servicoDDA_Header.Segmento = "J"
                                    servicoDDA_Header.TipoMovimento = 0

                                    servicoDDA_Header.CodigoMovimento = CInt(retornarValorConsulta(Of String)($"SELECT NR_CODIGO_MOVIMENTO FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {Val(txt_Carteira.Text)}", Nothing, False))

                                    ' Here the amounts are assigned straight from the fields,
                                    ' using VB's implicit conversion instead of the explicit CType
                                    ' used earlier.
                                    SegmentoJ.ValorPagamento = .Fields("VL_PARCELA").Value
                                    SegmentoO.ValorPago = .Fields("VL_PARCELA").Value
                                    SegmentoJ.Desconto = .Fields("VL_DESCONTO_CALCULADO").Value

                                    SegmentoJ.Acrescimos = Convert.ToDouble(Convert.ToDecimal(.Fields("VL_JUROS_CALCULADO").Value) + Convert.ToDecimal(.Fields("VL_MULTA_CALCULADO").Value))
                                    SegmentoJ.NomeFavorecido = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                                    SegmentoJ.NomeCedente = CType(.Fields("DS_FORNECEDOR").Value, String)
                                    SegmentoO.NomeCedente = CType(.Fields("DS_FORNECEDOR").Value, String)
                                    SegmentoJ.NrCpfCnpjCedente = CType(.Fields("NR_CPFCNPJ_FORNECEDOR").Value, String)
                                    SegmentoJ.DataDeVencimento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)))
                                    SegmentoJ.ValorTitulo = Convert.ToDouble(.Fields("VL_SALDO").Value)
                                    SegmentoO.DataDeVencimento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)))

                                    If .Fields("X_CONTA_POUPANCA").Value = True Then
                                        SegmentoJ.ContaFornecedor = 2
                                    Else
                                        SegmentoJ.ContaFornecedor = 1
                                    End If


                                    'Servicos
                                    SegmentoJ.Servico = New clsServico(servicoDDA_Header)
                                    SegmentoO.Servico = New clsServico(servicoDDA_Header)

                                    'Controle do(a) Remetente
                                    SegmentoJ52.Controle = New clsControle(controleHaderEmp)
                                    If IsDate(.Fields("DT_PAGAMENTO").Value) Then
                                        SegmentoJ.DatadePagamento = Date.Parse(CStr(TabelaBoleto.Fields("DT_PAGAMENTO").Value)).ToString
                                        SegmentoO.DatadePagamento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_PAGAMENTO").Value)))

                                    ElseIf IsDate(.Fields("DT_VENCIMENTO").Value) Then
                                        SegmentoJ.DatadePagamento = Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)).ToString
                                        SegmentoO.DatadePagamento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)))
                                    End If

                                    If formaPagamento <> 45 Then
                                        'headers
                                        loteJ.headerLote = New clsHeaderDoLote(headerLote)
                                        loteJ.headerLote.Conta = New clsConta(Conta_ON)

                                        transacao.Transacao = New clsSegmentoJ(SegmentoJ)
                                        transacao.Transacao.ContaFavorecido = New clsConta(ContaAprov)
                                        transacao.Transacao.ContaDDA = New clsConta(contaDDA)
                                    End If

                                    'OBSERVAÇÂO: ALTERAR PARA COMANDO DA DBO
                                    Entidade.Nome = CType(.Fields("DS_FORNECEDOR").Value, String)
                                    ' The cedente here also gets NomeEntidadeEmpresa set to the
                                    ' supplier name. Only DadosPessoais is reassigned, so
                                    ' DadosResidenciais keeps its earlier value.
                                    Entidade.NomeEntidadeEmpresa = CType(.Fields("DS_FORNECEDOR").Value, String)
                                    Entidade.NrCpfCnpj = CType(.Fields("NR_CPFCNPJ_FORNECEDOR").Value, String)
                                    enderecoEntidade.Logradouro = CType(.Fields("DS_ENDERECO_FORNECEDOR").Value, String)
                                    enderecoEntidade.Numero = CType(.Fields("NR_NUMERO_FORNECEDOR").Value, Integer)
                                    If IsDBNull(.Fields("DS_COMPLEMENTO_FORNECEDOR").Value) Then
                                        enderecoEntidade.Complemento = ""
                                    Else
                                        enderecoEntidade.Complemento = CType(.Fields("DS_COMPLEMENTO_FORNECEDOR").Value, String)
                                    End If
                                    enderecoEntidade.Bairro = CType(.Fields("DS_BAIRRO_FORNECEDOR").Value, String)
                                    enderecoEntidade.Cidade = ""
                                    enderecoEntidade.CEP = CType(.Fields("NR_CEP_FORNECEDOR").Value, String)
                                    enderecoEntidade.UF = ""

                                    entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    SegmentoJ52.Cedente = New clsFornecedor(entidadeFornecedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                    ' The sacado uses the company name and CNPJ, and its name is
                                    ' then overwritten with DS_NOME_ENTIDADE_EMPRESA.
                                    Entidade.Nome = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                                    Entidade.NomeEntidadeEmpresa = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                                    Entidade.NrCpfCnpj = CType(.Fields("NR_CPFCNPJ_EMPRESA").Value, String)

                                    entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)
                                    entidadeFornecedor.DadosPessoais.Nome = CType(.Fields("DS_NOME_ENTIDADE_EMPRESA").Value, String)
                                    entidadeFornecedor.DadosPessoais.NomeEntidadeEmpresa = CType(.Fields("DS_NOME_ENTIDADE_EMPRESA").Value, String)
                                    entidadeFornecedor.DadosPessoais.NrCpfCnpjEntidadeEmpresa = CType(.Fields("NR_CNPJ_EMPRESA").Value, String)

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    SegmentoJ52.Sacado = New clsFornecedor(entidadeFornecedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                    ' Blanking the builders gives an empty sacador, the same as in
                                    ' the barcode path.
                                    Entidade.Nome = ""
                                    Entidade.NrCpfCnpj = ""
                                    enderecoEntidade.Logradouro = ""
                                    enderecoEntidade.Numero = 0
                                    enderecoEntidade.Complemento = ""
                                    enderecoEntidade.Bairro = ""
                                    enderecoEntidade.Cidade = ""
                                    enderecoEntidade.CEP = ""
                                    enderecoEntidade.UF = ""

                                    entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)
                                    entidadeFornecedor.DadosResidenciais = New clsEndereco(enderecoEntidade)
#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    SegmentoJ52.Sacador = New clsFornecedor(entidadeFornecedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                    If formaPagamento <> 45 Then
                                        transacao.Complemento = New clsSegmentoJ52(SegmentoJ52)
                                        Transacao_A.Add(New clsListaJ(transacao))
                                    End If


                                End If

                                'GERAR NOTIFICAÇÂO 'É ITAÚ
                                ' Bank 104 also builds the tax attachments of forms 17, 18 and 35
                                ' here, since its own segment N below is made from them.
                                If NrBanco = CODIGO_BANCO_ITAU AndAlso (formaPagamento = "16" OrElse formaPagamento = "17" _
                                    OrElse formaPagamento = "18" OrElse formaPagamento = "35") _
                                    OrElse NrBanco = 104 AndAlso (formaPagamento = "17" OrElse formaPagamento = "18" OrElse formaPagamento = "35") Then

                                    ' AndAlso binds tighter than OrElse, so the condition above
                                    ' reads as (CODIGO_BANCO_ITAU and form 16, 17, 18 or 35) or
                                    ' (bank 104 and form 17, 18 or 35). Bank 104 with form 16
                                    ' therefore gets no N entry from this block.
                                    SegmentoN.Controle = controleDevedor
                                    SegmentoN.Controle.Registro = 3
                                    SegmentoN.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoN.NossoNumero = ""
                                    ' Each form fills a different attachment. The other two keep
                                    ' values from earlier rows or stay Nothing, and all three are
                                    ' passed to GetSegmentoN.
                                    If formaPagamento = "17" Then
                                        AnexoC = New AnexoC17
                                        AnexoC.identificacaoTributo = "01"
                                        ' The payment code depends on the company's tax setting:
                                        ' '2003' when CD_TRIBUTACAO is 3, '2100' otherwise.
                                        AnexoC.codigoPagamento = retornarValorConsulta(Of String)($"SELECT CASE WHEN CD_TRIBUTACAO = 3 THEN '2003' ELSE '2100' END FROM TBL_EMPRESAS WHERE CD_EMPRESA = {.Fields("CD_EMPRESA").Value}", Nothing, False)
                                        ' The competence is DT_EMISSAO formatted as "MMyyyy":
                                        ' two-digit month, then four-digit year.
                                        AnexoC.mesAnoCompetencia = Format(CDate(.Fields("DT_EMISSAO").Value), "MMyyyy")
                                        AnexoC.cnpjContribuinte = CType(.Fields("NR_CPFCNPJ_EMPRESA").Value, String)
                                        AnexoC.valorPagamento = CType(.Fields("VL_PARCELA").Value, Double)
                                        AnexoC.valorArrecadado = CType(.Fields("VL_PARCELA").Value, Double)
                                        ' The valorInss and ValorOutrasEntidades amounts come from
                                        ' FinanceiroRepositorio lookups by the lançamento, with a
                                        ' new repository created for each call.
                                        AnexoC.valorInss = New Global.Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(Global.Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia).BuscarValorInssTituloAPagarParcelas(CInt(.Fields("CD_LANCAMENTO").Value))
                                        AnexoC.ValorOutrasEntidades = New Global.Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(Global.Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia).BuscarValorOutrasEntidadesTituloAPagarParcelas(CInt(.Fields("CD_LANCAMENTO").Value))
                                        ' The collection date is DT_PAGAMENTO, or DT_VENCIMENTO
                                        ' when that is null, formatted as "ddMMyyyy".
                                        AnexoC.dataArrecadacao = If(Not IsDBNull(.Fields("DT_PAGAMENTO").Value), Format(CDate(.Fields("DT_PAGAMENTO").Value), "ddMMyyyy"), Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyyyy"))
                                        AnexoC.nomeContribuinte = CType(.Fields("DS_NOME_EMPRESA").Value, String)


                                    ElseIf formaPagamento = "18" OrElse formaPagamento = "16" Then
                                        ' Forms 18 and 16 share AnexoC16_18, with tribute id "02"
                                        ' and inscription type "2". The revenue code and the
                                        ' reference come from the parcel row matched by lançamento
                                        ' and parcela, and the period is DT_EMISSAO as "ddMMyyyy".
                                        AnexoC512 = New AnexoC16_18
                                        AnexoC512.identificacaoTributo = "02"
                                        'jogar código da receita
                                        AnexoC512.codigoReceita = retornarValorConsulta(Of String)($"SELECT DS_CODIGO_RECEITA FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = {.Fields("CD_LANCAMENTO").Value} AND NR_PARCELA = {.Fields("NR_PARCELA").Value}", "", False)
                                        AnexoC512.tipoInscricao = "2"
                                        AnexoC512.cpfCnpjContribuinte = CType(.Fields("NR_CPFCNPJ_EMPRESA").Value, String)
                                        AnexoC512.periodoApuracao = Format(CDate(.Fields("DT_EMISSAO").Value), "ddMMyyyy")
                                        AnexoC512.numeroReferencia = retornarValorConsulta(Of String)($"SELECT DS_BORDERO FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = {.Fields("CD_LANCAMENTO").Value} AND NR_PARCELA = {.Fields("NR_PARCELA").Value}", "", False)
                                        AnexoC512.valorPrincipal = CType(.Fields("VL_PARCELA").Value, Double)
                                        AnexoC512.valorTotal = CType(.Fields("VL_PARCELA").Value, Double)
                                        AnexoC512.dataVencimento = Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyyyy")
                                        AnexoC512.dataPagamento = If(Not IsDBNull(.Fields("DT_PAGAMENTO").Value), Format(CDate(.Fields("DT_PAGAMENTO").Value), "ddMMyyyy"), Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyyyy"))
                                        AnexoC512.nomeContribuinte = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                                    ElseIf formaPagamento = "35" Then
                                        ' Form 35 uses AnexoC35, with tribute id "11" and
                                        ' inscription type "1". Its barcode is the row's barcode,
                                        ' or the typed line when there is no barcode, with spaces
                                        ' and dots removed.
                                        AnexoC3 = New AnexoC35
                                        AnexoC3.identificacaoTributo = "11"
                                        'jogar código da receita
                                        AnexoC3.codigoReceita = retornarValorConsulta(Of String)($"SELECT DS_CODIGO_RECEITA FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = {.Fields("CD_LANCAMENTO").Value} AND NR_PARCELA = {.Fields("NR_PARCELA").Value}", "", False)
                                        AnexoC3.tipoInscricao = "1"
                                        AnexoC3.cpfCnpjContribuinte = CType(.Fields("NR_CPFCNPJ_EMPRESA").Value, String)
                                        AnexoC3.codigoBarras = If(
                                            Not IsDBNull(TabelaBoleto.Fields("DS_CODIGO_BARRA").Value),
                                            TabelaBoleto.Fields("DS_CODIGO_BARRA").Value,
                                            If(Not IsDBNull(TabelaBoleto.Fields("DS_LINHA_DIGITAVEL").Value),
                                                TabelaBoleto.Fields("DS_LINHA_DIGITAVEL").Value, 0)).Replace(" ", "").Replace(".", "")
                                        ' The identificadorFGTS, the seal and the seal digit are
                                        ' read from the parcel row matched by lançamento and
                                        ' parcela.
                                        AnexoC3.identificadorFGTS = retornarValorConsulta(Of String)($"SELECT DS_BORDERO FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = {.Fields("CD_LANCAMENTO").Value} AND NR_PARCELA = {.Fields("NR_PARCELA").Value}", "", False)
                                        AnexoC3.lacreConectividadeSocial = retornarValorConsulta(Of String)($"SELECT CD_LACRE_CONECTIVIDADE FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = {.Fields("CD_LANCAMENTO").Value} AND NR_PARCELA = {.Fields("NR_PARCELA").Value}", "", False)
                                        AnexoC3.digitoLacreConectividadeSocial = retornarValorConsulta(Of String)($"SELECT CD_DV FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = {.Fields("CD_LANCAMENTO").Value} AND NR_PARCELA = {.Fields("NR_PARCELA").Value}", "", False)
                                        AnexoC3.nomeContribuinte = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                                        AnexoC3.dataPagamento = If(Not IsDBNull(.Fields("DT_PAGAMENTO").Value), Format(CDate(.Fields("DT_PAGAMENTO").Value), "ddMMyyyy"), Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyyyy"))
                                        AnexoC3.valorPagamento = CType(.Fields("VL_PARCELA").Value, Double)
                                        AnexoC3.complementoregistro = ""  'ADIÇÃO DO NOVO CAMPO DE 35 POSIÇÕES DO TOTAL DE 87 CARACTERES NO CAMPO DAS INFORMAÇÕES DO TRIBUTO E CONTRIBUINTE COM 87 BRANCOS NAS POSIÇÕES

                                    End If
                                    ' The N lot header is built with this row's form. A layout of
                                    ' 20 left by the first-row choice is raised to 22 for this lot
                                    ' only.
                                    servicoDDA.FormaPagamento = Integer.Parse(formaPagamento)
                                    headerLote.ServicoLote = New clsServicoLote(servicoDDA)
                                    loteN.HeaderLote = New clsHeaderDoLote(headerLote)
                                    loteN.HeaderLote.Conta = New clsConta(Conta_ON)
                                    If loteN.HeaderLote.ServicoLote.LayoutLote = 20 Then
                                        loteN.HeaderLote.ServicoLote.LayoutLote = 22
                                    End If

                                    ' GetSegmentoN receives the segment, both accounts and all
                                    ' three attachments; only the one matching this row's form was
                                    ' filled here.
                                    transacaoN.Transacao = GetSegmentoN(SegmentoN, ContaAprov, contaDDA, AnexoC, AnexoC512, AnexoC3)
                                    Transacao_N.Add(New ListaN(transacaoN))

                                End If


                                ' Bank 104 rows go through this block as well as through the
                                ' routing above. It repeats the barcode checks and builds J or O,
                                ' A with B, and N entries for the row.
                                If NrBanco = 104 Then
                                    ' The ?. operator yields Nothing when no branch entity is
                                    ' found for the agreement, and the header then keeps the
                                    ' company CNPJ. Otherwise the header's company CNPJ is
                                    ' replaced with the branch CNPJ without formatting.
                                    Dim cpfCnpjFiliais As String = _buscaEntidadeServico.BuscarEntidadeFilialContaCorrente(Empresa.NrConvenio)?.NumeroCPFCNPJSemFormatacao

                                    If Not String.IsNullOrEmpty(cpfCnpjFiliais) Then
                                        header.Empresa.NrCpfCnpj = (cpfCnpjFiliais)
                                    End If

                                    'Validação de código de barras preenchidos corretamente:
                                    If Not IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Then
                                        ' The same 44-digit and typed-line checks as in the
                                        ' barcode path apply, and a failure stops the whole run.
                                        ' Here, though, a typed line is not converted into a
                                        ' barcode.
                                        CodigoBarras = CType(.Fields("DS_CODIGO_BARRA").Value, String)
                                        Boleto = Regex.IsMatch(CodigoBarras, "(^[0-9]{44}$)")
                                        SegmentoJ.CodigoBarras = CodigoBarras
                                        SegmentoO.CodigoBarras = CodigoBarras
                                        Dim nn = CodigoBarras.Length
                                        If Boleto = False Then
                                            MsgBox("Lançamento Nr:. " & .Fields("CD_LANCAMENTO").Value & ", Parcela:. " & .Fields("NR_PARCELA").Value & " está com o Código de Barras inválido." & vbNewLine & "Corrija os dados para gerar a remessa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                            .Close()
                                            Exit Sub
                                        End If
                                    ElseIf Not IsDBNull(.Fields("DS_LINHA_DIGITAVEL").Value) Then
                                        LinhaDigitavel = CType(.Fields("DS_LINHA_DIGITAVEL").Value, String)
                                        Boleto = ValidarLinhaDigitavel(LinhaDigitavel)
                                        SegmentoJ.NrLinhaDigitavel = LinhaDigitavel
                                        SegmentoO.NrLinhaDigitavel = LinhaDigitavel
                                        Dim nn = LinhaDigitavel.Length
                                        If Boleto = False And LinhaDigitavel.Substring(0, 1) <> "8" And TemporariaDdaRemessaServico.BuscarFormaPagamentoDDA(CStr(TabelaBoleto.Fields("CD_LANCAMENTO").Value)) <> "35" And TemporariaDdaRemessaServico.BuscarFormaPagamentoDDA(CStr(TabelaBoleto.Fields("CD_LANCAMENTO").Value)) <> "11" Then
                                            MsgBox("Lançamento Nr:. " & .Fields("CD_LANCAMENTO").Value & ", Parcela:. " & .Fields("NR_PARCELA").Value & " está com a Linha Digitável inválida." & vbNewLine & "Corrija os dados para gerar a remessa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                            .Close()
                                            Exit Sub
                                        End If
                                    End If

                                    ' Controls, references, service and movement code are set
                                    ' exactly as in the barcode path.
                                    SegmentoJ.Controle = controleDevedor
                                    SegmentoO.Controle = controleDevedor
                                    SegmentoN.Controle = controleDevedor

                                    SegmentoJ.Controle.Registro = 3
                                    SegmentoO.Controle.Registro = 3
                                    SegmentoN.Controle.Registro = 3
                                    SegmentoJ.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoO.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoN.SeuNumero = CStr(.Fields("CD_ID").Value)
                                    SegmentoJ.NossoNumero = ""
                                    SegmentoO.NossoNumero = ""
                                    SegmentoN.NossoNumero = ""

                                    servicoDDA_Header.Segmento = "J"
                                    servicoDDA_Header.TipoMovimento = 0

                                    servicoDDA_Header.CodigoMovimento = CInt(retornarValorConsulta(Of String)($"SELECT NR_CODIGO_MOVIMENTO FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {Val(txt_Carteira.Text)}", Nothing, False))

                                    ' The amounts use the same fields as the barcode path,
                                    ' assigned through implicit conversion.
                                    SegmentoJ.ValorPagamento = .Fields("VL_PARCELA").Value
                                    SegmentoO.ValorPago = .Fields("VL_PARCELA").Value
                                    SegmentoJ.Desconto = .Fields("VL_DESCONTO_CALCULADO").Value

                                    SegmentoJ.Acrescimos = Convert.ToDouble(Convert.ToDecimal(.Fields("VL_JUROS_CALCULADO").Value) + Convert.ToDecimal(.Fields("VL_MULTA_CALCULADO").Value))
                                    SegmentoJ.NomeFavorecido = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                                    SegmentoJ.NomeCedente = CType(.Fields("DS_FORNECEDOR").Value, String)
                                    SegmentoO.NomeCedente = CType(.Fields("DS_FORNECEDOR").Value, String)
                                    SegmentoJ.NrCpfCnpjCedente = CType(.Fields("NR_CPFCNPJ_FORNECEDOR").Value, String)
                                    SegmentoJ.DataDeVencimento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)))
                                    SegmentoJ.ValorTitulo = Convert.ToDouble(.Fields("VL_SALDO").Value)
                                    SegmentoO.DataDeVencimento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)))

                                    If .Fields("X_CONTA_POUPANCA").Value = True Then
                                        SegmentoJ.ContaFornecedor = 2
                                    Else
                                        SegmentoJ.ContaFornecedor = 1
                                    End If

                                    'Servicos
                                    SegmentoJ.Servico = New clsServico(servicoDDA_Header)
                                    SegmentoO.Servico = New clsServico(servicoDDA_Header)

                                    'Controle do(a) Remetente
                                    SegmentoJ52.Controle = New clsControle(controleHaderEmp)

                                    If IsDate(.Fields("DT_PAGAMENTO").Value) Then
                                        SegmentoJ.DatadePagamento = Date.Parse(CStr(TabelaBoleto.Fields("DT_PAGAMENTO").Value)).ToString
                                        SegmentoO.DatadePagamento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_PAGAMENTO").Value)))

                                    ElseIf IsDate(.Fields("DT_VENCIMENTO").Value) Then
                                        SegmentoJ.DatadePagamento = Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)).ToString
                                        SegmentoO.DatadePagamento = CStr(Date.Parse(CStr(TabelaBoleto.Fields("DT_VENCIMENTO").Value)))
                                    End If

                                    ' The supplier account and bank fallback work as in the
                                    ' barcode path, filling this row's fresh ContaAprov.
                                    If Not IsDBNull(.Fields("NR_AGENCIA_FORNECEDOR").Value) Then
                                        ContaAprov.Nr_Agencia = CType(.Fields("NR_AGENCIA_FORNECEDOR").Value, String)
                                    End If

                                    If Not IsDBNull(.Fields("NR_CONTA_FORNECEDOR").Value) Then
                                        ContaAprov.Nr_Conta = CType(.Fields("NR_CONTA_FORNECEDOR").Value, String)
                                    End If

                                    If Not IsDBNull(.Fields("NR_DV").Value) Then
                                        ContaAprov.DVConta = CType(.Fields("NR_DV").Value, String)
                                    End If

                                    If Not IsDBNull(.Fields("NR_MODALIDADE_PAGAMENTO").Value) Then
                                        ContaAprov.Modalidade_Pagamento = CType(.Fields("NR_MODALIDADE_PAGAMENTO").Value, String)
                                    End If

                                    If Not IsDBNull(.Fields("NR_BANCO_FORNECEDOR").Value) Then
                                        ContaAprov.Nr_Bacen = CType(.Fields("NR_BANCO_FORNECEDOR").Value, String)
                                    End If

                                    If ContaAprov.Nr_Bacen = "" Then
                                        If IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Then
                                            If Not IsDBNull(.Fields("DS_LINHA_DIGITAVEL").Value) Then
                                                ContaAprov.Nr_Bacen = (.Fields("DS_LINHA_DIGITAVEL").Value).SubString(0, 3)
                                            End If
                                        ElseIf Not IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Then
                                            ContaAprov.Nr_Bacen = (.Fields("DS_CODIGO_BARRA").Value).SubString(0, 3)
                                        End If
                                    End If

                                    If Not IsDBNull(.Fields("NR_CONTACORRENTE_EMPRESA").Value) Then
                                        contaDDA.Nr_Conta = CType(.Fields("NR_CONTACORRENTE_EMPRESA").Value, String)
                                    End If

                                    ' The cedente, sacado and blank sacador are rebuilt as in the
                                    ' barcode path, including the supplier complement staying in
                                    ' place when the company complement is null.
                                    Entidade.Nome = CType(.Fields("DS_FORNECEDOR").Value, String)
#Disable Warning BC42016 ' Conversão de "String" para "Long".
                                    Entidade.NrCpfCnpj = CType(.Fields("NR_CPFCNPJ_FORNECEDOR").Value, String)
#Enable Warning BC42016 ' Conversão de "String" para "Long".
                                    enderecoEntidade.Logradouro = CType(.Fields("DS_ENDERECO_FORNECEDOR").Value, String)
                                    enderecoEntidade.Numero = CType(.Fields("NR_NUMERO_FORNECEDOR").Value, Integer)
                                    If IsDBNull(.Fields("DS_COMPLEMENTO_FORNECEDOR").Value) Then
                                        enderecoEntidade.Complemento = ""
                                    Else
                                        enderecoEntidade.Complemento = CType(.Fields("DS_COMPLEMENTO_FORNECEDOR").Value, String)
                                    End If
                                    enderecoEntidade.Bairro = CType(.Fields("DS_BAIRRO_FORNECEDOR").Value, String)
                                    enderecoEntidade.Cidade = ""
                                    enderecoEntidade.CEP = CType(.Fields("NR_CEP_FORNECEDOR").Value, String)
                                    enderecoEntidade.UF = ""

                                    entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)
                                    entidadeFornecedor.DadosResidenciais = New clsEndereco(enderecoEntidade)

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    SegmentoJ52.Cedente = New clsFornecedor(entidadeFornecedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                    Entidade.Nome = CType(.Fields("DS_NOME_EMPRESA").Value, String)
                                    Entidade.NrCpfCnpj = CType(.Fields("NR_CPFCNPJ_EMPRESA").Value, String)
                                    enderecoEntidade.Logradouro = CType(.Fields("DS_ENDERECO_EMPRESA").Value, String)
                                    enderecoEntidade.Numero = CType(.Fields("NR_NUMERO_EMPRESA").Value, Integer)
                                    If Not IsDBNull(.Fields("DS_COMPLEMENTO_EMPRESA").Value) Then
                                        enderecoEntidade.Complemento = CType(.Fields("DS_COMPLEMENTO_EMPRESA").Value, String)
                                    End If
                                    enderecoEntidade.Bairro = CType(.Fields("DS_BAIRRO_EMPRESA").Value, String)
                                    enderecoEntidade.Cidade = CType(.Fields("DS_CIDADE_EMPRESA").Value, String)
                                    enderecoEntidade.CEP = CType(.Fields("NR_CEP_EMPRESA").Value, String)
                                    enderecoEntidade.UF = CType(.Fields("DS_UF_EMPRESA").Value, String)

                                    'OBSERVAÇÂO: ALTERAR PARA COMANDO DA DBO
                                    entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)
                                    entidadeFornecedor.DadosResidenciais = New clsEndereco(enderecoEntidade)
                                    entidadeFornecedor.DadosPessoais.NomeEntidadeEmpresa = CType(.Fields("DS_NOME_ENTIDADE_EMPRESA").Value, String)
                                    entidadeFornecedor.DadosPessoais.NrCpfCnpjEntidadeEmpresa = CType(.Fields("NR_CNPJ_EMPRESA").Value, String)

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    SegmentoJ52.Sacado = New clsFornecedor(entidadeFornecedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                    ' Clearing the builders gives the empty sacador and leaves
                                    ' them blank for the segment A favorecido below.
                                    Entidade.Nome = ""
                                    Entidade.NrCpfCnpj = ""
                                    enderecoEntidade.Logradouro = ""
                                    enderecoEntidade.Numero = 0
                                    enderecoEntidade.Complemento = ""
                                    enderecoEntidade.Bairro = ""
                                    enderecoEntidade.Cidade = ""
                                    enderecoEntidade.CEP = ""
                                    enderecoEntidade.UF = ""

                                    'OBSERVAÇÂO: ALTERAR PARA COMANDO DA DBO

                                    entidadeFornecedor.DadosPessoais = New clsEntidade(Entidade)
                                    entidadeFornecedor.DadosResidenciais = New clsEndereco(enderecoEntidade)

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    SegmentoJ52.Sacador = New clsFornecedor(entidadeFornecedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto

                                    ' For bank 104, concessionária forms and forms 19 and 16
                                    ' become a segment O. Any other form except 45 becomes a J
                                    ' with its J52.
                                    If formaPagamento = PAGAMENTO_CONCESSIONARIA OrElse formaPagamento = "19" OrElse formaPagamento = "16" Then
#Disable Warning BC42016 ' Conversão de "System.DBNull" para "String".
                                        ' A null NR_DOCUMENTO throws here and skips the rest of
                                        ' the row.
                                        Dim NrDocumento As String = CType(.Fields("NR_DOCUMENTO").Value, String)
#Enable Warning BC42016 ' Conversão de "System.DBNull" para "String".


                                        'CASO SEJA BRADESCO
                                        'MONTAR SEGMENTO_O
                                        servicoDDA.FormaPagamento = Integer.Parse(formaPagamento)
                                        headerLote.ServicoLote = New clsServicoLote(servicoDDA)
                                        loteO.HeaderLote = New clsHeaderDoLote(headerLote)
                                        loteO.HeaderLote.Conta = New clsConta(Conta_ON)

                                        transacaoO.Transacao = GetSegmentoO(SegmentoO, ContaAprov, contaDDA, NrDocumento)
                                        Transacao_O.Add(New ListaO(transacaoO))

                                    ElseIf formaPagamento <> 45 Then

                                        loteJ.headerLote = New clsHeaderDoLote(headerLote)
                                        loteJ.headerLote.Conta = New clsConta(Conta_ON)

                                        transacao.Transacao = New clsSegmentoJ(SegmentoJ)
                                        transacao.Transacao.ContaFavorecido = New clsConta(ContaAprov)
                                        transacao.Transacao.ContaDDA = New clsConta(contaDDA)

                                        transacao.Complemento = New clsSegmentoJ52(SegmentoJ52)
                                        Transacao_A.Add(New clsListaJ(transacao))
                                    End If

                                    ' A segment A and B pair is added for every bank 104 row that
                                    ' reaches this point. It uses Segmento_AA as earlier rows left
                                    ' it, because this block does not refill it, and Entidade as
                                    ' just blanked.
                                    Segmento_A = New clsSegmentoA(Segmento_AA)
                                    Segmento_A.Controle = New clsControle(headerLoteA.headerLote.Controle)

                                    Segmento_A.Favorecido = New clsEntidade(Entidade)
                                    segmentoB = New clsSegmentoB

#Disable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    segmentoB.Controle = New clsControle(controleDevedor)
#Enable Warning IDE0017 ' Simplificar Inicialização do Objeto
                                    If Not IsDBNull(TabelaBoleto.Fields("CD_ENTIDADE_FAVORECIDO").Value) Then

                                        Dim SegB As New ServicoSegmentoB(_contexto)

                                        segmentoB.DadosFavorecido = SegB.PopulaDadosFavorecido(Convert.ToInt32(TabelaBoleto.Fields("CD_ENTIDADE_FAVORECIDO").Value))
                                        segmentoB.EnderecoFavorecido = SegB.PopulaDadosEnderecoFavorecido(Convert.ToInt32(TabelaBoleto.Fields("CD_ENTIDADE_FAVORECIDO").Value))
                                    Else
                                        ' Without a payee id, the segment B payee data is built
                                        ' from the company. The inscription type is taken from the
                                        ' supplier document length: 14 digits give 2, others give
                                        ' 1.
                                        segmentoB.DadosFavorecido = New clsEmpresa(Empresa)
                                        segmentoB.EnderecoFavorecido = New clsEndereco(enderecoEntidade)
                                        If Len(.Fields("NR_CPFCNPJ_FORNECEDOR").Value.ToString.Replace(".", "").Replace("-", "").Replace("/", "")) = 14 Then
                                            segmentoB.DadosFavorecido.TipoInscricao = 2
                                        Else
                                            segmentoB.DadosFavorecido.TipoInscricao = 1
                                        End If
                                    End If

                                    headerLoteA.headerLote = New clsHeaderDoLote(headerLote)
                                    headerLoteA.headerLote = New clsHeaderDoLote(headerLote)
                                    headerLoteA.headerLote.Conta = New clsConta(Conta_ON)
                                    lote.Transacao = Segmento_A
                                    lote.Complemento = segmentoB
                                    Transacoes.Add(New clsListaA(lote))

#Disable Warning BC42016 ' Conversão de "Segmento_N.LoteN" para "Segmento_N.ListaN".
                                    ' The N entry is built with whichever attachments are
                                    ' currently set, including ones left by earlier rows.
                                    transacaoN.Transacao = GetSegmentoN(SegmentoN, ContaAprov, contaDDA, AnexoC, AnexoC512, AnexoC3)
#Enable Warning BC42016 ' Conversão de "Segmento_N.LoteN" para "Segmento_N.ListaN".
                                    Transacao_N.Add(New ListaN(transacaoN))


                                End If


                            Catch ex As Exception
                                ' The row's error is reported and the loop goes on with the next
                                ' row.
                                Trata_Erros(ex.Message & vbNewLine & _
                                                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                            End Try
                            ' MoveNext sits outside the row handler, so a failed row does not stop
                            ' the loop.
                            .MoveNext()

                        End While
                    End If
                    ' Closing also runs when the recordset had no rows. The lists then stay empty,
                    ' but the confirmation and file generation below still follow.
                    .Close()
                    ' limpando as variável da rotina:
                    TabelaBoleto = Nothing
                End With

                ' The lists are attached only after the loop, so each lot receives every entry
                ' collected from all rows.
                headerLoteA.Transacoes = Transacoes
                loteJ.Transacoes = Transacao_A
                loteO.Transacoes = Transacao_O
                loteN.Transacoes = Transacao_N

                ' remessa holds the header, the four lots and the trailer, the same objects that
                ' are also passed to GerarRemessa.
                remessa.headerArquivo = header

                remessa.LoteA = headerLoteA
                remessa.LoteJ = loteJ
                remessa.LoteO = loteO
                remessa.LoteN = loteN
                remessa.trailerArquivo = TA

                ' The confirmation defaults to No. Answering No writes no file, but the ticks
                ' saved in the temporary table remain.
                If MsgBox("Confirma Geração do Arquivo Remessa?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' GerarRemessa receives the bank number together with the header, lots and
                ' trailer, and returns the full file text.
                Dim arquivoremessa As String = remessa.GerarRemessa(NrBanco,
                                                      header,
                                                      headerLoteA,
                                                      loteJ,
                                                      loteO,
                                                      loteN,
                                                      TA)

                ' The file name is today's date as "ddMMyyyy" plus ".REM", so two runs on the same
                ' day use the same name in the same folder.
                nomeArquivo = Format(DateTime.Now, "ddMMyyyy") + ".REM"

                Try

                    ' CriarArquivo writes the text into the chosen folder. Any exception,
                    ' including a folder that could not be created earlier, goes to the message
                    ' below.
                    CriarArquivo(txt_Caminho_Arquivo.Text, nomeArquivo, arquivoremessa)

                    MsgBox("O Arquivo Remessa do " & NomeBanco & " foi gerado com sucesso.", MsgBoxStyle.Information +
                            MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                Catch ex As Exception

                    ' Only a generic message is shown; the exception text is not reported through
                    ' Trata_Erros here.
                    MsgBox("Ocorreu um erro na geração do arquivo remessa.", MsgBoxStyle.Critical +
                            MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                End Try
            End If

        Catch ex As Exception
            ' Reports any exception raised outside the per-row handler, and ends the run without
            ' writing a file.
            Trata_Erros(ex.Message & vbNewLine & _
                                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region


End Class
