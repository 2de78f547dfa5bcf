' Builds a remittance text file for the agreement number typed in txt_Convenio.
' Gera_Arquivo_BancoDoNordeste asks where to save the file and reads that agreement's row. It then
' walks the current user's pending rows, turning each into a formatted Boleto that is collected in
' lstBoletos. The bank object turns that list into lines, which are written as ASCII. After that,
' the agreement's NR_REMESSA counter is incremented and Atualiza_Titulos_Gerados runs. The helper
' functions read penalty settings for the same agreement straight from txt_Convenio, and
' setAvalista builds a padded name-plus-document string, so all of them depend on the form's
' current input and on CnBanco.
Imports ADODB
Imports System.IO
Imports nMivorio.ServicosBancarios

Imports nMivorio.ServicosBancarios.Cobranca.Dominio
Imports nMivorio.ServicosBancarios.Cobranca


Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region

#Region "Sub/Function"

    ''' <summary>
    ''' Maps the agreement's X_MOSTRAR_VALOR_MULTA flag to a code: a stored 0 gives 2 and any other
    ''' value gives 1. Val turns non-numeric text in txt_Convenio into 0, so the query then looks
    ''' for CD_CONVENIO = 0 rather than failing.
    ''' </summary>
    Private Function ObterCodigoMulta() As Integer
        Dim codigoMulta As Integer

        Dim exibeMulta As Integer = Funcoes.retornarValorConsulta(Of Integer)(
            $"SELECT X_MOSTRAR_VALOR_MULTA FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {CLng(Val(txt_Convenio.Text))}", 0, False)

        If exibeMulta = 0 Then
            codigoMulta = 2
        Else
            codigoMulta = 1
        End If

        Return codigoMulta
    End Function
    ''' <summary>
    ''' Moves the given due date forward by the agreement's day count and returns it as day, month
    ''' and four-digit year with no separators. AddDays carries over month and year ends, so a due
    ''' date on the last day of a month plus 3 days lands in the next month. A count of 0 returns
    ''' the due date itself.
    ''' </summary>
    Private Function ObterVencimentoMulta(ByVal dataVencimento As Date) As String
        Dim vencimentoMulta As Date
        Dim dataFormatada As String
        Dim diasParaApos As Integer

        diasParaApos = ObterVencimentoBoleto()
        vencimentoMulta = dataVencimento.AddDays(diasParaApos)
        dataFormatada = Format(vencimentoMulta, "ddMMyyyy").PadLeft(8, "0"c)

        Return dataFormatada
    End Function
    ''' <summary>
    ''' Despite its name, returns the agreement's NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO day count,
    ''' not a date, read with the same txt_Convenio lookup as ObterCodigoMulta.
    ''' </summary>
    Private Function ObterVencimentoBoleto() As Integer
        Dim qtdDias As Integer = Funcoes.retornarValorConsulta(Of Integer)(
            $"SELECT NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {CLng(Val(txt_Convenio.Text))}", 0, False)

        Return qtdDias
    End Function
    ''' <summary>
    ''' Strips '.', '-' and '/' and then decides by digit count. For example, "11.111.111/1111-11"
    ''' becomes 14 digits and gets the name padded to 21 plus " CNPJ", while 11 digits get the name
    ''' padded to 25 plus " CPF". Any other length returns only the stripped digits, with no name.
    ''' </summary>
    Private Function setAvalista(ByVal CPFCNPJ As String, ByVal Entidade As String) As String
        ' Only these three separators are removed, so spaces or other characters stay and push the
        ' length away from 11 or 14.
        Dim NrCpfcnpj As String = CPFCNPJ.Replace(".", "").Replace("-", "").Replace("/", "")

        CPFCNPJ = NrCpfcnpj

        NrCpfcnpj = ""
        If CPFCNPJ.Length = 14 Then
            NrCpfcnpj = nMivorio.Tools.Utilidades.Preencher(Entidade, 21, True, True) & " CNPJ"
        ElseIf CPFCNPJ.Length = 11 Then
            NrCpfcnpj = nMivorio.Tools.Utilidades.Preencher(Entidade, 25, True, True) & " CPF"
        End If

        Return NrCpfcnpj & CPFCNPJ
    End Function
    Private Sub Gera_Arquivo_BancoDoNordeste()
        ' CLng is evaluated before the Try block, so text that cannot convert raises an exception
        ' here that this method's Catch does not handle.
        Dim NumeroConvenio As Long = CLng(txt_Convenio.Text)
        Dim obj As New Boleto
        Dim CodigoLancamento As String = ""
        Dim EspecieTitulo As String = "004"
        ' Starts at "0" and is overwritten for every row in the loop below, according to the
        ' agreement's X_GERANOSSONUMERO flag.
        Dim NossoNumero As String = CStr(0)
        Dim dialog As New SaveFileDialog()
        Dim SQL As String = ""
        Dim Rst_Cedente_Financeiro As New Recordset
        Dim Rst_Parcelas As New Recordset
        Dim Rst_Query As New Recordset
        Dim Rst_Grava As New Recordset

        ' Reset on every run so that boletos from an earlier export never end up in this file.
        lstBoletos = New List(Of Boleto)
        ' Makes sure the fallback folder exists before it can be offered as the dialog's start
        ' folder.
        If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        dialog.Title = "Arquivo Texto"
        dialog.FileName = "Remessa.txt"
        dialog.Filter = "Texto (*.txt) |*.txt"

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Caminho Gerar Arquivo Remessa."
        Application.DoEvents()

        ' A blank DS_CAMINHO_REMESSA falls back to the Remessas folder under the application
        ' directory. A configured path is created if it is missing, so the dialog always opens on
        ' an existing folder.
        Dim Caminho_Arquivo_Remessa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & NumeroConvenio, "", "")

        If Trim(Caminho_Arquivo_Remessa) <> "" Then
            If Not IO.Directory.Exists(Caminho_Arquivo_Remessa) Then
                IO.Directory.CreateDirectory(Caminho_Arquivo_Remessa)
            End If

            dialog.InitialDirectory = Caminho_Arquivo_Remessa
        Else
            dialog.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If
        ' Cancelling the dialog, or an empty file name, leaves everything untouched: no file is
        ' written, no counter changes and no titles are updated.
        If dialog.ShowDialog = DialogResult.OK Then
            If Trim(dialog.FileName) <> "" Then
                ' Passing False overwrites any existing file of that name. ASCII encoding writes
                ' characters outside that range, such as accented letters, as '?'.
                Dim sw As New System.IO.StreamWriter(dialog.FileName, False, System.Text.Encoding.ASCII)

                Try

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Application.DoEvents()
                    With Rst_Cedente_Financeiro
                        .ActiveConnection = CnBanco
                        ' A client-side cursor is used so that RecordCount holds the real row
                        ' count, which the checks below rely on.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        SQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & NumeroConvenio
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Cedente_Financeiro, SQL)
                        SQL = String.Empty

                        ' With no agreement row, a message is shown, the empty file is removed and the
                        ' counter and the titles stay as they were.
                        If .RecordCount = 0 Then
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            .Close()
                            sw.Close()
                            File.Delete(dialog.FileName)
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                            Application.DoEvents()

                            Dim b As Boolean = CBool(.Fields("X_GERAR_CHAVE_NFE_ARQUIVO_REMESSA").Value)

                            With Rst_Query
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                ' Pending rows are filtered by Codigo_Usuario, so each user
                                ' exports only their own temporary selection.
                                SQL = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & CStr(Codigo_Usuario)
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Query, SQL)
                                SQL = String.Empty

                                ' With no pending rows the loop is skipped, obj stays the initial
                                ' New Boleto, and GerarRemessaCnab400 is still called with the
                                ' empty list.
                                If .RecordCount > 0 Then
                                    Rst_Parcelas.ActiveConnection = CnBanco
                                    Rst_Parcelas.CursorLocation = CursorLocationEnum.adUseClient

                                    Do While Not .EOF()
                                        ' Consecutive rows that share a CD_LANCAMENTO reuse the
                                        ' parcel row already open, and a new query runs only when
                                        ' the value changes. State 1 means the recordset is open,
                                        ' and ADO requires it to be closed before it can be opened
                                        ' again.
                                        If CodigoLancamento <> Rst_Query.Fields("CD_LANCAMENTO").Value.ToString() Then
                                            If Rst_Parcelas.State = 1 Then Rst_Parcelas.Close()

                                            ' TOP(1) means only the first parcel row of the entry
                                            ' supplies the cedente's code and address.
                                            SQL = "SELECT TOP(1) * FROM DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE CD_LANCAMENTO = " & Rst_Query.Fields("CD_LANCAMENTO").Value
                                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Parcelas, SQL)
                                            SQL = String.Empty

                                            CodigoLancamento = CStr(Rst_Query.Fields("CD_LANCAMENTO").Value)
                                        End If

                                        ' When the agreement does not generate the number itself,
                                        ' every boleto is sent with "0". Otherwise the row's
                                        ' NR_NOSSO_NUMERO is used.
                                        If Rst_Cedente_Financeiro.Fields("X_GERANOSSONUMERO").Value = False Then
                                            NossoNumero = CStr(0)
                                        Else
                                            NossoNumero = CStr(.Fields("NR_NOSSO_NUMERO").Value)
                                        End If

                                        ' Composite fields are joined with a literal separator.
                                        ' The cedente name is avalista plus branch, and each
                                        ' complement is letter, " - ", complement, so two empty
                                        ' parts still give " - ".
                                        obj = Boleto.CriarBoleto(
                                                                    "004",
                                                                    Cedente.CriarCedente(
                                                                        CStr(Rst_Parcelas.Fields("CD_CEDENTE").Value),
                                                                        $"{Rst_Query.Fields("DS_CEDENTE_AVALISTA").Value} {Rst_Cedente_Financeiro.Fields("DS_FILIAL").Value}",
                                                                        CStr(Rst_Query.Fields("NR_CPFCNPJ_EMPRESA").Value),
                                                                        Endereco.CriarEndereco(
                                                                            "",
                                                                            CStr(Rst_Parcelas.Fields("DS_ENDERECO_CEDENTE").Value),
                                                                            CStr(Rst_Parcelas.Fields("NR_NUMERO_CEDENTE").Value),
                                                                            $"{Rst_Parcelas.Fields("DS_LETRA_CEDENTE").Value} - {Rst_Parcelas.Fields("DS_COMPLEMENTO_CEDENTE").Value}",
                                                                            CStr(Rst_Parcelas.Fields("DS_BAIRRO_CEDENTE").Value),
                                                                            CStr(Rst_Parcelas.Fields("DS_CIDADE_CEDENTE").Value),
                                                                            CStr(Rst_Parcelas.Fields("DS_UF_CEDENTE").Value),
                                                                            CStr(Rst_Parcelas.Fields("NR_CEP_CEDENTE").Value)),
                                                                        ContaBancaria.CriarContaBancaria(
                                                                            CStr(Rst_Cedente_Financeiro.Fields("NR_AGENCIA").Value),
                                                                            CStr(Rst_Cedente_Financeiro.Fields("NR_AGENCIA_DV").Value),
                                                                            CStr(Rst_Cedente_Financeiro.Fields("NR_CONTACORRENTE").Value),
                                                                            CStr(Rst_Cedente_Financeiro.Fields("NR_CONTACORRENTE_DV").Value))
                                                                         ),
                                                                    Sacado.CriarSacado(
                                                                        CStr(Rst_Query.Fields("DS_ENTIDADE").Value),
                                                                        CStr(Rst_Query.Fields("NR_CPFCNPJ_CLIENTE").Value),
                                                                        Endereco.CriarEndereco(
                                                                            "",
                                                                            CStr(Rst_Query.Fields("DS_ENDERECO").Value),
                                                                            CStr(Rst_Query.Fields("NR_NUMERO").Value),
                                                                            $"{Rst_Query.Fields("DS_LETRA").Value} - {Rst_Query.Fields("DS_COMPLEMENTO").Value}",
                                                                            CStr(Rst_Query.Fields("DS_BAIRRO").Value),
                                                                            CStr(Rst_Query.Fields("DS_CIDADE").Value),
                                                                            CStr(Rst_Query.Fields("DS_UF").Value),
                                                                            CStr(Rst_Query.Fields("NR_CEP").Value))
                                                                         ),
                                                                    CarteiraCobranca.ValidarCarteira(
                                                                        "004",
                                                                        Rst_Cedente_Financeiro.Fields("NR_MODALIDADE_COBRANCA").Value
                                                                                                     )
                                                                   )

                                        ' The flags are compared with the string "1". A row
                                        ' flagged for either occurrence is sent with most fields
                                        ' zeroed or blank, and only the value, command code,
                                        ' protest flag and occurrence code come from real data.
                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                            obj.Aceite = " "
                                            obj.CedenteBoleto.Convenio = CStr(0)
                                            obj.CodigoLancamento = CStr(0)
                                            obj.DataProcessamento = Date.MinValue

                                            ' Only the due-date-change occurrence keeps the row's
                                            ' due date. A write-off occurrence sends
                                            ' Date.MinValue.
                                            If .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then
                                                obj.DataVencimento = CDate(Rst_Query.Fields("DT_VENCIMENTO").Value)
                                            Else
                                                obj.DataVencimento = Date.MinValue
                                            End If

                                            obj.Especie = New EspecieDocumento(0)
                                            obj.ExbirValorMulta = False
                                            ' Two instructions with code 0 are still added, so
                                            ' this path keeps the same two-entry instruction list
                                            ' as the normal path.
                                            obj.InstrucoesDoBoleto.Add(CodigoInstrucao.InstrucaoPadronizada.CriarInstrucao(obj.BancoBoleto.NrBanco, 0))
                                            obj.InstrucoesDoBoleto.Add(CodigoInstrucao.InstrucaoPadronizada.CriarInstrucao(obj.BancoBoleto.NrBanco, 0))
                                            obj.NossoNumero = NossoNumero
                                            obj.NumeroDocumento = CStr(0)
                                            obj.NumeroParcela = 0
                                            obj.PercentualDesconto = CDec(0)
                                            obj.PercentualJurosMora = CDec(0)
                                            obj.PercentualMulta = CDec(0)
                                            obj.QtdDiasDesconto = 0
                                            obj.QtdDiasMulta = 0
                                            obj.QtdDiasProtesto = 0
                                            obj.QtdParcelas = 0
                                            obj.SacadoBoleto.CpfCnpjAvalista = " "
                                            obj.SacadoBoleto.NomeAvalista = " "
                                            obj.ValorBoleto = CDec(Rst_Query.Fields("VL_PARCELA").Value)
                                            obj.CodigoComando = CInt(Rst_Cedente_Financeiro.Fields("CD_COMANDO").Value)
                                            ' Only an exact "S" in DS_PROTESTAR turns protest on.
                                            ' Any other value, such as "s" or "N", gives False.
                                            obj.Protestar = CBool(IIf(Rst_Cedente_Financeiro.Fields("DS_PROTESTAR").Value = "S", True, False))
                                            ' This branch runs only when at least one flag is "1",
                                            ' so passing the write-off flag is enough for
                                            ' GetCodigoOcorrencia to tell the two cases apart.
                                            obj.CodigoOcorrenciaRemessa = New Ocorrencia(CInt(GetCodigoOcorrencia(CBool(.Fields("X_GERAR_OCORRENCIA_BAIXA").Value),
                                                                                                                         CStr(.Fields("NR_CONVENIO").Value))))

                                        Else
                                            obj.Aceite = CStr(Rst_Cedente_Financeiro.Fields("DS_ACEITE").Value)
                                            obj.CedenteBoleto.Convenio = CStr(Rst_Cedente_Financeiro.Fields("NR_CONVENIO").Value)
                                            obj.CodigoLancamento = CStr(Rst_Query.Fields("CD_LANCAMENTO").Value)
                                            ' Assigned without conversion, so the emission date
                                            ' keeps whatever type the field returns.
                                            obj.DataProcessamento = Rst_Query.Fields("DT_EMISSAO").Value
                                            obj.DataVencimento = CDate(Rst_Query.Fields("DT_VENCIMENTO").Value)
                                            obj.Especie = EspecieDocumento.CriarEspecieDocumento(EspecieTitulo, Rst_Cedente_Financeiro.Fields("CD_ESPECIE").Value)
                                            obj.ExbirValorMulta = Rst_Query.Fields("X_MOSTRAR_VALOR_MULTA").Value
                                            ' A null instruction code is replaced by "0" before
                                            ' CInt, so a missing first or second instruction
                                            ' becomes code 0 instead of raising an error.
                                            obj.InstrucoesDoBoleto.Add(CodigoInstrucao.InstrucaoPadronizada.CriarInstrucao(obj.BancoBoleto.NrBanco, CInt(IIf(Not IsDBNull(Rst_Cedente_Financeiro.Fields("CD_PRIMEIRA_INSTRUCAO_BANCO").Value), Rst_Cedente_Financeiro.Fields("CD_PRIMEIRA_INSTRUCAO_BANCO").Value, "0"))))
                                            obj.InstrucoesDoBoleto.Add(CodigoInstrucao.InstrucaoPadronizada.CriarInstrucao(obj.BancoBoleto.NrBanco, CInt(IIf(Not IsDBNull(Rst_Cedente_Financeiro.Fields("CD_SEGUNDA_INSTRUCAO_BANCO").Value), Rst_Cedente_Financeiro.Fields("CD_SEGUNDA_INSTRUCAO_BANCO").Value, "0"))))
                                            obj.NossoNumero = NossoNumero
                                            obj.NumeroDocumento = CStr(Rst_Query.Fields("NR_DOCUMENTO").Value)
                                            ' Convert.ToUInt32 and CUInt raise an exception on
                                            ' negative or null values. That exception ends the
                                            ' whole export in the Catch below, not just this row.
                                            obj.NumeroParcela = Convert.ToUInt32(Rst_Query.Fields("NR_PARCELA").Value)
                                            obj.PercentualDesconto = Rst_Query.Fields("PR_DESC_BOLETO_ENTIDADE").Value
                                            obj.PercentualJurosMora = Rst_Query.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                            obj.PercentualMulta = Rst_Cedente_Financeiro.Fields("PR_MULTA_BOLETO").Value
                                            obj.QtdDiasDesconto = CUInt(Rst_Query.Fields("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value)
                                            obj.Protestar = CBool(IIf(Rst_Cedente_Financeiro.Fields("DS_PROTESTAR").Value = "S", True, False))
                                            obj.QtdDiasMulta = CUInt(Rst_Query.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)
                                            obj.QtdDiasProtesto = CUInt(Rst_Cedente_Financeiro.Fields("NR_DIAS_PROTESTO").Value)
                                            obj.QtdParcelas = Convert.ToUInt32(Rst_Query.Fields("NR_PARCELAS").Value)
                                            ' Null avalista fields become empty strings, so rows
                                            ' without a guarantor still build.
                                            obj.SacadoBoleto.CpfCnpjAvalista = CStr(If(IsDBNull(Rst_Query.Fields("NR_CPFCNPJ_AVALISTA").Value), String.Empty, Rst_Query.Fields("NR_CPFCNPJ_AVALISTA").Value))
                                            obj.SacadoBoleto.NomeAvalista = CStr(If(IsDBNull(Rst_Query.Fields("DS_AVALISTA").Value), String.Empty, Rst_Query.Fields("DS_AVALISTA").Value))
                                            obj.ValorBoleto = CDec(Rst_Query.Fields("VL_PARCELA").Value)
                                            obj.CodigoComando = CInt(Rst_Cedente_Financeiro.Fields("CD_COMANDO").Value)

                                        End If
                                        ' Each boleto is formatted by its bank object before it
                                        ' joins the list, and the list is what GerarRemessaCnab400
                                        ' receives.
                                        obj.BancoBoleto.FormatarBoleto(obj)
                                        lstBoletos.Add(Boleto.CriarBoleto(obj))

                                        ' Advancing is the last step, so the parcel cache check
                                        ' above always compares against the previous row's entry.
                                        .MoveNext()
                                    Loop

                                    .Close()

                                    Rst_Query = Nothing
                                End If
                            End With

                            ' GerarRemessaCnab400 is called through the last obj built, or the
                            ' initial one when the loop did not run.
                            Dim remessa As New List(Of String)(obj.BancoBoleto.GerarRemessaCnab400(lstBoletos))
                            ' The lines are joined with NewLine, and one more NewLine follows, so
                            ' the final line is terminated like the others.
                            sw.Write(String.Join(Environment.NewLine, remessa.ToArray))
                            sw.Write(Environment.NewLine)
                        End If

                        .Close()
                        Rst_Cedente_Financeiro = Nothing
                    End With

                    ' The writer is closed before the database updates, so the file is complete on
                    ' disk even if those statements fail afterwards.
                    sw.Close()

                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()

                    ' The counter is incremented only after the file was written without an
                    ' exception. Any failure earlier in the Try leaves NR_REMESSA unchanged.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & NumeroConvenio)

                    ' Runs after the counter update and before the success message, so the message
                    ' appears only once both database steps have finished.
                    Atualiza_Titulos_Gerados()

                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                    frm_Principal.st_Status.Text = "Pronto."

                Catch ex As Exception
                    ' The file is closed but kept on disk, unlike the no-agreement path above,
                    ' which deletes it. Because the lines are written only at the end, an earlier
                    ' failure leaves it empty.
                    sw.Close()

                    ' The error is reported with this method's name, and neither the counter nor
                    ' the titles are updated.
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
                End Try
            End If
        End If
    End Sub


#End Region

End Class
