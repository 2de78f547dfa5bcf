' Imports one NFC-e into a purchase entry. ImportarNotaCompra reads the purchase settings and
' checks the recipient CNPJ and whether the key was already imported, then works out the branch
' and company. GravarCabecalhoNotaCompra then inserts the header and returns its identity, which
' SalvarXmlBiblioteca and GravarItensNotaCompra both need, so the header must be written first.
' Totals are recalculated, and parcels and finance are generated, only after the items are stored.
' The flags xDescontarRetidos, xPermiteImportarXmlDiferente and xImportarXmlVinculadoFilial are
' refreshed on each call, and _importacaoSucesso counts the imports that finish.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms

Partial Public Class frm_Importar_NFCe
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Imports one note by key, and ends with a message at each blocking check so that a batch
    ''' caller can move on to the next key.
    ''' </summary>
    Private Sub ImportarNotaCompra(chaveNota As String, contador As Integer)
        Try
            ' Stays 0 until the header insert returns an identity.
            Dim codigoEntrada As Integer = 0

            ' A blank key returns without any message.
            If String.IsNullOrWhiteSpace(chaveNota) Then
                Exit Sub
            End If

            ' Without a purchase configuration nothing is written to the database.
            If _configurcaoCompras Is Nothing Then
                MsgBox($"Não há configuração de compras definida{vbCrLf}(Compras > Configurações) para esta empresa e filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim ds_Parametros = Funcoes.Get_Configuracoes_Compras()
            ' The three flags are read from the first settings row on every call; if the query
            ' returns no row, the values from the previous call stay in effect.
            If ds_Parametros.Tables.Count > 0 AndAlso ds_Parametros.Tables(0).Rows.Count > 0 Then
                Me.xDescontarRetidos = ds_Parametros.Tables(0).Rows(0)("X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO").ToString()
                Me.xPermiteImportarXmlDiferente = ds_Parametros.Tables(0).Rows(0)("X_PERMITE_IMPORTAR_XML_DIFERENTE_FILIAL").ToString()
                Me.xImportarXmlVinculadoFilial = ds_Parametros.Tables(0).Rows(0)("X_IMPORTAR_XML_VINCULADO_FILIAL").ToString()
            End If

            ' A deferred query over NotaNFCe; it is only evaluated by the Count check before the
            ' XML is saved.
            Dim nota = From iten In NotaNFCe
                       Where iten.nChave = chaveNota


            ' A non-numeric CME text makes CLng throw, which the outer handler reports.
            Dim codigoCme As Long = CLng(txt_CME.Text.Trim())
            ' Whether this CME moves stock; the value is passed on to the item recording.
            Dim importaComEstoque As Boolean = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_ESTOQUE", "TBL_CME", " CD_CME =  " & codigoCme.ToString(Globalization.CultureInfo.InvariantCulture), "", "")

            'CODIGO FORNECEDOR
            Dim nfceImportar = _contexto.BuscarTodosRegistros(Of Tabelas.Temporarias.NfceImportar)(
                Function(x) x.NumeroChaveNfce = chaveNota AndAlso x.CodigoUsuario = Codigo_Usuario).
                FirstOrDefault()
            ' The supplier's tax-grid flag, looked up by the supplier on the temporary row for
            ' this key and the current user.
            Dim utilizaGradeTributaria = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_UTILIZA_GRADE_TRIBUTARIA", "TBL_ENTIDADES", "CD_ENTIDADE = " & nfceImportar.CodigoFornecedor, "", "")

            ' Read back from the temporary row by CD_ID, as text, so it can go into the SQL
            ' fragments unchanged.
            Dim codigoFornecedorNota As String = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORNECEDOR", "TMP_NFCE_IMPORTAR", "CD_ID = " & nfceImportar.CodigoId, "", "")

            Dim codigoCliente As String

            ' A null client becomes "0", so the branch query stays valid and falls back to the
            ' default 0.
            codigoCliente = If(nfceImportar.CodigoCliente Is Nothing, "0", nfceImportar.CodigoCliente.Value.ToString())

            'A seleção da filial é para validar se haverá ou não CFOP diferenciado pelo estado.
            Dim CodigoFilialCliente = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_FILIAL FROM SEL_EMPRESAS_FILIAIS WHERE CD_ENTIDADE = {codigoCliente}", 0, False)

            ' Takes the recipient CNPJ from the in-memory note rows with this key; if several
            ' differ, only the first distinct one is used.
            Dim nota_itens = (From iten In NotaNFCe
                              Where iten.nChave = chaveNota).
                              Select(Function(iten)
                                         Return iten.Destinatario.CNPJ
                                     End Function).
                                     Distinct().
                                     FirstOrDefault()
            ' An empty CNPJ is replaced by fourteen zeros, so both the comparison and the branch
            ' lookup get a CNPJ-shaped value.
            If Trim(nota_itens) = "" Then
                nota_itens = "00000000000000"
            End If

            'Verifica se o CNPJ do destinatário é da filial atual
            If (UtilitarioTexto.RemoverFormatacaoCnpjCpf(NumeroCNPJFilial) <> UtilitarioTexto.RemoverFormatacaoCnpjCpf(nota_itens) AndAlso Not xImportarXmlVinculadoFilial) Then
                ' A recipient that differs from the current branch, when branch linking is off,
                ' blocks the import unless the settings allow it; if they allow it, the user is
                ' only warned.
                If xPermiteImportarXmlDiferente = False Then
                    MsgBox($"DESTINATÁRIO DA NFC-e DIFERENTE DA FILIAL ATUAL CONFORME CONFIGURAÇÕES DE COMPRAS, A IMPORTAÇÃO NÃO SERÁ REALIZADA!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                Else
                    MsgBox($"DESTINATÁRIO DA NFC-e DIFERENTE DA FILIAL ATUAL!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                End If
            End If

            ' Branch linking finds the branch whose entity CPF/CNPJ, with dots, slashes and dashes
            ' removed, equals the recipient. If no branch is found the user may go on; the branch
            ' found earlier or the fallback below is then kept.
            If xImportarXmlVinculadoFilial AndAlso Not xPermiteImportarXmlDiferente Then
                Dim codFilial = Funcoes.retornarValorConsulta(Of Integer)($"Select TEF.CD_FILIAL FROM TBL_EMPRESAS_FILIAIS TEF JOIN TBL_ENTIDADES TE On TE.CD_ENTIDADE = TEF.CD_ENTIDADE WHERE REPLACE(REPLACE(REPLACE(TE.NR_CPFCNPJ, '.', ''), '/', ''), '-', '') = '{EscaparTextoSql(nota_itens)}'", 0, False)
                If codFilial > 0 Then
                    CodigoFilialCliente = codFilial
                Else
                    If MsgBox("Filial não identificada! Deseja importar a nota fiscal para a filial atual?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                End If
            End If

            ' Example: a client of "0" finds no branch, so the lookup returns 0 and the entry goes
            ' to the logged-in Codigo_Filial.
            If CodigoFilialCliente = 0 Then CodigoFilialCliente = Codigo_Filial

            'Códigos da Empresa
            Dim CodigoEmpresaFilial = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_EMPRESA FROM SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {CodigoFilialCliente}", 0, False)

            'Códigos da Empresa
            Dim CodigoEntidadeFilial = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & CodigoFilialCliente, "", "")

            'verifica se a nota ja foi importada .
            Dim consulta = Funcoes.retornarValorConsulta(Of String)($"SELECT CD_ENTRADA FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE NR_CHAVE_NFE = '{EscaparTextoSql(chaveNota)}'", Nothing, False)
            ' When no row exists, consulta is Nothing; VB compares Nothing equal to "", so the
            ' import carries on.
            If consulta <> "" Then
                MsgBox($"A NFC-e {nfceImportar.NumeroDocumento} já foi importada no sistema, Código: {consulta}", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            'Datas entrada
            Dim dataEntrada = String.Empty

            ' The first character of the combo text picks the date source. "0" takes the XML entry
            ' date, "1" takes the current time, and "2" takes the typed date and also writes it
            ' back to the temporary row. Any other character leaves the date empty.
            Select Case cmbDataEntrada.Text.Substring(0, 1)
                Case (0)
                    dataEntrada = nfceImportar.DataEntrada.ToString()
                Case (1)
                    dataEntrada = DateTime.Now.ToString()
                Case (2)
                    dataEntrada = txt_Data_Entrada.Text
                    _contexto.ExecutarComando($"UPDATE TMP_NFCE_IMPORTAR SET DT_ENTRADA = '{EscaparTextoSql(dataEntrada)}' WHERE CD_ID={nfceImportar.CodigoId}")
            End Select

            'Grava cabeçalho da entrada
            codigoEntrada = GravarCabecalhoNotaCompra(nfceImportar, CodigoFilialCliente, CodigoEmpresaFilial, codigoFornecedorNota, dataEntrada)

            ' A failed header insert returns 0, which stops the import before the XML and items
            ' are saved.
            If codigoEntrada <= 0 Then
                Exit Sub
            End If

            ' The XML is stored only when the key is still present in the in-memory NotaNFCe list.
            If nota.Count > 0 Then
                SalvarXmlBiblioteca(nota.ElementAtOrDefault(0).xmlNfce.ToString, codigoEntrada, chaveNota)
            End If

            'Grava itens da entrada
            If Not GravarItensNotaCompra(chaveNota, codigoEntrada, codigoFornecedorNota, CodigoEntidadeFilial, CodigoEmpresaFilial, CodigoFilialCliente, importaComEstoque, CBool(utilizaGradeTributaria)) Then
                Exit Sub
            End If

            ' Totals are recalculated from the stored items before the carteira is read and
            ' parcels are generated.
            ConexaoBd.CnBanco.Execute($"EXEC SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA @CD_ENTRADA = {codigoEntrada}")

            Dim codigoCarteiraFornecedor = _contexto.BuscarTodosRegistros(Of Tabelas.NotaCompra)(
                Function(x) x.Codigo = codigoEntrada).FirstOrDefault().CodigoCarteira
            frm_Importar_NFe_NotaFiscal_Entrada.GerarParcelasEFinanceiroAutomaticamente(codigoEntrada, codigoFornecedorNota, codigoCarteiraFornecedor)

            If codigoEntrada > 0 Then
                ' Recalculated again after parcel and finance generation.
                ConexaoBd.CnBanco.Execute($"EXEC SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA @CD_ENTRADA = {codigoEntrada}")
            End If

            ' The per-note success message is suppressed during select-all or import-all runs.
            If Me.xTodosSelecionados = False AndAlso Me._importarTodos = False Then
                MsgBox("NFC-e IMPORTADA COM SUCESSO!", vbInformation, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Me._importacaoSucesso += 1

        Catch ex As Exception
            ' Errors are reported and not rethrown, so a calling loop keeps going.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento:  " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the note's XML in the document library under the folder 'XML NFCE COMPRAS', creating
    ''' that folder on first use. A failure only shows a message and does not stop the import.
    ''' </summary>
    Private Sub SalvarXmlBiblioteca(xmlString As String, codigoEntrada As Integer, chaveNota As String)
        Try

            ' Counts folders with this name; when there are none, the folder is inserted before
            ' its code is read.
            Dim posicaoPasta As Long = Funcoes.Busca_Count("TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFCE COMPRAS'")

            If posicaoPasta <= 0 Then
                _contexto.ExecutarComando("INSERT INTO DBO.TBL_BIBLIOTECA_DOCUMENTOS_PASTAS(DS_PASTA, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) VALUES ('XML NFCE COMPRAS', " & Variaveis.Codigo_Usuario & "," & Variaveis.Codigo_Usuario & ", GETDATE(), GETDATE())")
            End If

            Dim codigoPasta As String = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFCE COMPRAS'", "", "")

            Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(xmlString)
            ' Embedded as a T-SQL binary literal of the UTF-8 bytes; for example "<a" becomes
            ' bytes 3C and 61, which gives "0x3C61".
            Dim hexString As String = "0x" & BitConverter.ToString(byteArray).Replace("-", "")
            ' Each value is a raw SQL fragment: text values carry their own quotes, while
            ' GETDATE() and numbers do not. Keys and Values enumerate in the same order, so
            ' columns and values line up in the INSERT.
            Dim fieldValues As New Dictionary(Of String, Object) From {
                {"CD_USUARIO", Variaveis.Codigo_Usuario},
                {"CD_USUARIOAT", Variaveis.Codigo_Usuario},
                {"DS_ARQUIVO", "'NFCe - Arquivo XML'"},
                {"DS_FORM", "'frm_NotaFiscal_Entrada'"},
                {"CD_REFERENCIA", codigoEntrada},
                {"DS_EXTENSAO_ARQUIVO", "'.xml'"},
                {"IM_ARQUIVO", hexString},
                {"DT_CADASTRO", "GETDATE()"},
                {"DT_ATUALIZACAO", "GETDATE()"}}

            ' The folder column is left out unless a positive numeric code was found.
            If IsNumeric(codigoPasta) AndAlso CInt(codigoPasta) > 0 Then
                fieldValues.Add("CD_PASTA", codigoPasta)
            End If

            Dim insertSBXML As New Text.StringBuilder
            insertSBXML.AppendLine($"INSERT INTO DBO.TBL_BIBLIOTECA_DOCUMENTOS ({String.Join(",", fieldValues.Keys)}) VALUES ({String.Join(",", fieldValues.Values)})")

            _contexto.ExecutarComando(insertSBXML.ToString)

        Catch ex As Exception
            MsgBox("PROBLEMAS AO SALVAR XML NA BIBLIOTECA DE ARQUIVOS!" & vbCrLf & "Chave NFC-e: " & chaveNota, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the purchase header and returns the identity from Busca_Identity. On an exception it
    ''' reports the error and returns the Integer default 0, which the caller treats as failure.
    ''' </summary>
    Private Function GravarCabecalhoNotaCompra(dadosNota As Tabelas.Temporarias.NfceImportar, codigoFilialXml As Integer,
                                               codigoEmpresaFilial As Integer, codigoFornecedorNota As String, dataEntrada As String) As Integer

        Try

            Dim descricaoObservacao = If(dadosNota.DescricaoObservacao Is Nothing, "", dadosNota.DescricaoObservacao)

            ' Quotes are stripped from the key here, and the whole text is escaped again when
            ' DS_OBS is built.
            Dim observacaoNFe = $"Número do Documento: {dadosNota.NumeroDocumento} Chave NFC-e: {dadosNota.NumeroChaveNfce.Replace("'", "")}"

            ' Status index 1 maps to 1 and any other index to 2. CD_SINTEGRA is always 65.
            ' Non-numeric carteira, payment, message and accounting fields become an unquoted
            ' NULL. DT_HORA_LCTO repeats the entry date, and the emission date is written as
            ' yyyyMMdd.
            Dim fieldValues As New Dictionary(Of String, Object) From {
                {"CD_FILIAL", codigoFilialXml},
                {"CD_EMPRESA", codigoEmpresaFilial},
                {"CD_STATUS", If(cmbStatusNotaCompra.SelectedIndex = 1, 1, 2)},
                {"CD_SINTEGRA", 65},
                {"CD_FORNECEDOR", codigoFornecedorNota},
                {"CD_CARTEIRA", If(IsNumeric(txt_Carteira.Text), txt_Carteira.Text, "NULL")},
                {"CD_FORMA_PAGAMENTO", If(IsNumeric(txt_FrPagto.Text), txt_FrPagto.Text, "NULL")},
                {"CD_MENSAGEM", If(IsNumeric(txt_OBSSped.Text), txt_OBSSped.Text, "NULL")},
                {"CD_TABELA_CONTABIL", If(IsNumeric(txtTabelaContabil.Text), txtTabelaContabil.Text, "NULL")},
                {"DS_ESPECIE", "'NFCE'"},
                {"DS_SERIE", String.Format("'{0}'", EscaparTextoSql(dadosNota.DescricaoSerie))},
                {"NR_DOCUMENTO", String.Format("'{0}'", EscaparTextoSql(dadosNota.NumeroDocumento))},
                {"NR_CHAVE_NFE", String.Format("'{0}'", EscaparTextoSql(dadosNota.NumeroChaveNfce))},
                {"CD_FRETE", String.Format("'{0}'", EscaparTextoSql(dadosNota.CodigoFrete))},
                {"DS_OBS", String.Format("'IMPORTADO XML NFCE {0} {1}'", EscaparTextoSql(descricaoObservacao), EscaparTextoSql(observacaoNFe))},
                {"DT_EMISSAO", String.Format("'{0}'", Format(dadosNota.DataEmissao, "yyyyMMdd"))},
                {"DT_ENTRADA", String.Format("'{0}'", EscaparTextoSql(dataEntrada))},
                {"DT_HORA_LCTO", String.Format("'{0}'", EscaparTextoSql(dataEntrada))},
                {"DT_CADASTRO", "GETDATE()"},
                {"DT_ATUALIZACAO", "GETDATE()"},
                {"CD_USUARIO", Variaveis.Codigo_Usuario},
                {"CD_USUARIOAT", Variaveis.Codigo_Usuario}}

            Dim insertSB As New Text.StringBuilder
            insertSB.AppendLine($"INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA ({String.Join(",", fieldValues.Keys)}) VALUES ({String.Join(",", fieldValues.Values)})")

            ConexaoBd.CnBanco.Execute(insertSB.ToString)

            Return Funcoes.Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Doubles single quotes for SQL text literals; for example D'Agua becomes D''Agua.
    ''' Convert.ToString turns Nothing into "".
    ''' </summary>
    Private Shared Function EscaparTextoSql(valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

#End Region

End Class
