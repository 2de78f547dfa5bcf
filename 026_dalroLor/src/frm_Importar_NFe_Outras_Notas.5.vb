' Imports NF-e data already staged in the current user's temporary tables into the note tables as
' an "outras notas" document, inside one database transaction. The click handler validates the
' form and checks the fiscal period for the dates. It then writes the header with INSERT...SELECT
' from the staged row and files the XML file in the document library. Next it resolves each staged
' item to an internal material before copying the item, its import-declaration rows and its taxes.
' Totals, freight, discount and instalments follow, and queued NCM updates are offered to the user
' before the commit. The early exits inside the staged loop cancel the transaction first, and the
' catch block attempts a rollback on any exception.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Importar_NFe_Outras_Notas
    Inherits Form

    Private Sub btn_Importar_Click(sender As Object, e As EventArgs) Handles btn_Importar.Click

        ' Holds the identity of the header row written below. It stays 0 until that insert runs,
        ' is reused for every item, total and instalment, and is handed back through
        ' Codigo_Pesquisado on success.
        Dim Codigo_Nota_Cursor As Long = 0

        Try

            ' Status text followed by DoEvents is repeated before each slow step so the main
            ' window repaints during this long synchronous run. DoEvents also lets other UI events
            ' be processed while the handler is still running.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Silent exits with no message: there is nothing to import when the grid is empty or
            ' no XML path is set.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            If Trim(ed_ArquivoXML.Text) = "" Then Exit Sub

            'VERIFICA SE ARQUIVO NF-e EXISTE
            If Not File.Exists(ed_ArquivoXML.Text) Then
                ' The path is checked here and again before the file is read into the library row.
                ' Only the first check stops the import.
                MsgBox("Arquivo NF-e para Importação não Existe.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' Each failed check only flags its control on the shared ErrorProvider, so all missing
            ' fields are marked in one pass. The import is blocked afterwards by
            ' Verifica_ErrorProvider. These codes are later concatenated straight into SQL text,
            ' so they must be numeric by this point.
            If Not IsNumeric(txt_Carteira.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_FrPagto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_CME.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_TipoDoc.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Lot and warehouse are required only while their boxes are enabled. When left blank
            ' or non-numeric, the item insert writes NULL for them.
            If txt_Lote.Enabled Then
                If Not IsNumeric(txt_Lote.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If txt_Almoxarifado.Enabled Then
                If Not IsNumeric(txt_Almoxarifado.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Stops when any control on this form still carries an error flag, so nothing has been
            ' written yet.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Answering No ends the handler before any database work.
            If MsgBox("Confirma Importar NF-e?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' If Get_Situacao_Periodo_Contabil_Fiscal returns True for the emission date of the
            ' selected grid row, the import stops before anything is written.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value) Then Exit Sub

            ' Same check for the staged entry date. It is read as dd/mm/yyyy text through CONVERT
            ' style 103 from the staged header matched by access key and user. Apostrophes in the
            ' key are doubled before it goes into the literal.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, retornarValorConsulta(Of String)($"SELECT CONVERT(VARCHAR(10), DT_ENTRADA, 103) FROM TMP_NFE_IMPORTAR WHERE NR_CHAVE_NFE = '{Replace(dgv_Pesquisa.CurrentRow.Cells("NR_CHAVE_NFE").Value & "", "'", "''")}' AND CD_USUARIO = {Codigo_Usuario}", Nothing, False)) Then Exit Sub

            Dim Codigo_CME As String = ""
            Dim Descricao_CME As String = ""
            Dim dsGrade As DataSet
            ' Collects "material#ncm" pairs during the item loop. They are applied only after
            ' every header has been processed, and only if the user agrees.
            Dim mensagensNCMs As List(Of String) = New List(Of String)()
            ' Read once up front. When it is False, totals are recomputed and tax rules re-checked
            ' after the commit, at the end of the handler. It defaults to False when the CME has
            ' no row.
            Dim importarImpostosXmlNfe As Boolean = retornarValorConsulta(Of Boolean)($"SELECT X_IMPORTAR_IMPOSTOS_XML_NFE FROM TBL_CME WHERE CD_CME = {txt_CME.Text}", False, False)

            'BUSCA CADASTRO DA EMPRESA
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Entidade da Filial."
            Application.DoEvents()
            ' Entity code of the current company and branch. It is written as CD_VENDEDOR on every
            ' inserted item.
            Dim Cd_Entidade As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            'RECORD SET
            Dim RsGeral, RsItens As New ADODB.Recordset
            Dim Sql As String
            Dim RsItens_Omissos As New ADODB.Recordset
            Dim RsComposicao As New ADODB.Recordset

            ' Client-side cursors provide RecordCount and allow MoveFirst on the item set. The
            ' two-pass item loop below relies on both.
            RsGeral.ActiveConnection = CnBanco
            RsGeral.CursorLocation = CursorLocationEnum.adUseClient

            RsItens.ActiveConnection = CnBanco
            RsItens.CursorLocation = CursorLocationEnum.adUseClient

            RsItens_Omissos.ActiveConnection = CnBanco
            RsItens_Omissos.CursorLocation = CursorLocationEnum.adUseClient

            RsComposicao.ActiveConnection = CnBanco
            RsComposicao.CursorLocation = CursorLocationEnum.adUseClient

            ' A mismatch between the NF-e recipient and the current branch only warns; the import
            ' continues.
            If UtilitarioTexto.RemoverFormatacaoCnpjCpf(Nr_CNPJ_Destinatario) = UtilitarioTexto.RemoverFormatacaoCnpjCpf(Nr_CNPJ_Filial) Then
            Else
                MsgBox("DESTINATÁRIO DA NF-e DIFERENTE DA FILIAL ATUAL!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            ' Closed by Loading_Fim on the duplicate, unmapped-product, no-item and success paths.
            Loading_Inicia(False)

            'BUSCA O TIPO DE DOCUMENTO SELECIONADO
            Dim Tipo_Saida_NFe = retornarValorConsulta(Of Integer)($"SELECT NR_FORMA_EMISSAO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {txt_TipoDoc.Text}", 0, False) '1 ENTRADA 2 SAIDA

            'BUSCA RECORDSET DA NF-e A IMPORTAR
            With RsGeral
                ' Reads all staged headers of the current user, oldest first. The first row is
                ' current when the partner code, the duplicate check and the header insert below
                ' read their values.
                Sql = "SELECT * FROM DBO.TMP_NFE_IMPORTAR WHERE CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ID"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsGeral, Sql)
                Sql = ""

                ' Nothing is written and no transaction is opened when no staged header exists.
                If .RecordCount > 0 Then

                    ' All writes from here up to Transacao_Finalizar run inside this transaction.
                    ' The exits below call Transacao_Cancelar before leaving.
                    If Not Transacao_Iniciar(Me) Then
                        Exit Sub
                    End If

                    'BUSCA CADASTRO DO FORNECEDOR OU CLIENTE
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Fornecedor"
                    Application.DoEvents()
                    Dim Cd_Entidade_Fornecedor As String = ""
                    ' Document-type emission form 1 (entry, per the trailing remark on its query)
                    ' takes the staged supplier code; any other value takes the staged client
                    ' code. Either way this code becomes the partner entity for the header, the
                    ' duplicate check, the material mapping and the tax grid.
                    If Tipo_Saida_NFe = 1 Then
                        Cd_Entidade_Fornecedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORNECEDOR", "TMP_NFE_IMPORTAR", "CD_ID = " & RsGeral.Fields("CD_ID").Value, "", "")
                    Else
                        Cd_Entidade_Fornecedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CLIENTE", "TMP_NFE_IMPORTAR", "CD_ID = " & RsGeral.Fields("CD_ID").Value, "", "")
                    End If

                    'BUSCA CADASTRO DA EMPRESA
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Entidade Filial"
                    Application.DoEvents()
                    ' Looked up again for comparison with the partner. When partner and branch are
                    ' the same entity, item codes are resolved differently below.
                    Dim Cd_Entidade_Destinatario As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

                    Dim Codigo_Item As Long = 0
                    Dim Numero_Item_XML As Long = 0
                    Dim Codigo_Material As String = ""
                    Dim Produto_Descricao As String = ""

                    Codigo_Nota_Cursor = 0

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se NF-e [" & RsGeral.Fields("NR_DOCUMENTO").Value & "] já foi Importada."
                    Application.DoEvents()
                    ' A note already in TBL_NOTAS_EMITIDAS with the same partner entity and
                    ' document number stops the import before the header is written. The count is
                    ' used directly as the condition, so any non-zero result counts as a match.
                    If Busca_Count("TBL_NOTAS_EMITIDAS", "CD_ENTIDADE = " & Cd_Entidade_Fornecedor & " AND NR_DOCUMENTO = " & .Fields("NR_DOCUMENTO").Value) Then
                        Transacao_Cancelar(Me)
                        MsgBox("NF-e [" & RsGeral.Fields("NR_DOCUMENTO").Value & "] já Importada Anteriormente!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Loading_Fim(False)
                        Exit Sub
                    End If

                    ' The wait cursor is set only after the duplicate check. It is reset to
                    ' default at the end of the success path.
                    Cursor.Current = Cursors.WaitCursor

                    'GRAVAR CABECALHO DA NOTA
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho NF-e : " & RsGeral.Fields("NR_DOCUMENTO").Value
                    Application.DoEvents()

                    Dim SqlNotas As New StringBuilder()
                    ' Copies the header from the staged row in one INSERT...SELECT, so the column
                    ' list and the SELECT list must stay aligned column for column. Status 2, data
                    ' origin 2 and 55 in CD_SINTEGRA are fixed. DT_LANCAMENTO repeats DT_EMISSAO,
                    ' DT_SAIDA takes the entry date, and DS_OBS is prefixed with the document
                    ' number and access key. The SPED observation becomes NULL when not numeric,
                    ' and the accounting table becomes NULL when empty.
                    SqlNotas.AppendLine("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (     CD_FILIAL,       CD_EMPRESA, CD_STATUS,        CD_ENTIDADE, CD_TRANSPORTADOR,         CD_CARTEIRA, CD_FORMA_PAGAMENTO,   CD_TIPODOCUMENTO, CD_FRETE, CD_ORIGEM_DADOS, CD_SINTEGRA,       CD_USUARIO,     CD_USUARIOAT,                                                        CD_MENSAGEM, DT_EMISSAO, DT_LANCAMENTO,   DT_SAIDA, DT_CADASTRO, DT_ATUALIZACAO, DS_ESPECIE,                                                                                                                                     DS_OBS,                                                CD_TABELA_CONTABIL,                              NR_DOCUMENTO, NR_CHAVE_NFE, NR_PROTOCOLO_NFE, DS_STATUS_RETORNO_NFE, CD_STATUS_NFE_RETORNO)")
                    SqlNotas.AppendLine($"SELECT                             {Codigo_Filial}, {Codigo_Empresa},         2, {Cd_Entidade_Fornecedor}, CD_TRANSPORTADOR, {txt_Carteira.Text}, {txt_FrPagto.Text}, {txt_TipoDoc.Text}, CD_FRETE,              2,          55, {Codigo_Usuario}, {Codigo_Usuario}, {IIf(IsNumeric(txt_OBSSped.Text), txt_OBSSped.Text, "NULL")}, DT_EMISSAO,    DT_EMISSAO, DT_ENTRADA,   GETDATE(),      GETDATE(),      'NFE', 'IMPORTADO XML NFE, NOTA FISCAL NR. ' + CONVERT(VARCHAR, NR_DOCUMENTO) + ' CHAVE NFE NR. ' + CONVERT(VARCHAR, NR_CHAVE_NFE) + ' ' + DS_OBS, {If(txtTabelaContabil.Text = String.Empty, "NULL", txtTabelaContabil.Text)}, '{RsGeral.Fields("NR_DOCUMENTO").Value}', NR_CHAVE_NFE, NR_PROTOCOLO_NFE, DS_STATUS_RETORNO_NFE, CD_STATUS_NFE_RETORNO FROM TMP_NFE_IMPORTAR WHERE CD_ID = {.Fields("CD_ID").Value}")
                    CnBanco.Execute(SqlNotas.ToString())
                    ' Busca_Identity returns the identity just generated for TBL_NOTAS_EMITIDAS,
                    ' which keys everything written afterwards. GravarMD5 then stores the row
                    ' hash, and it is stored again once totals and freight have changed the row.
                    Codigo_Nota_Cursor = Busca_Identity("TBL_NOTAS_EMITIDAS")
                    GravarMD5($"CD_NOTA = {Codigo_Nota_Cursor}", "TBL_NOTAS_EMITIDAS", "")

                    Dim CodigoPastaDocumentosXMLNFE As String = ""

                    ' The library folder is looked up, or created when missing, so the XML can be
                    ' filed under it. If the code read back is not numeric, CD_PASTA is simply
                    ' left unset on the document row.
                    If Codigo_Nota_Cursor > 0 Then

                        'BUSCA PASTA NA BIBLIOTECA DE DOCUMENTOS - NF-e IMPORTACAO XML
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Pasta Documentos XML NFE COMPRAS."
                        Application.DoEvents()
                        If Busca_Count("TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFE COMPRAS'") <= 0 Then

                            frm_Principal.st_Status.Text = "Aguarde... Criando Pasta Documentos XML NFE COMPRAS."
                            Application.DoEvents()

                            CnBanco.Execute("INSERT INTO DBO.TBL_BIBLIOTECA_DOCUMENTOS_PASTAS(DS_PASTA, " & "CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) VALUES ('XML NFE COMPRAS', " & Codigo_Usuario & "," & Codigo_Usuario & ", GETDATE(), GETDATE())")
                            CodigoPastaDocumentosXMLNFE = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFE COMPRAS'", "", "")

                        Else

                            CodigoPastaDocumentosXMLNFE = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFE COMPRAS'", "", "")

                        End If

                    End If

                    While Not .EOF

                        ' Item numbering restarts at 1 and the XML position at 0 for each staged
                        ' header row processed by this loop.
                        Codigo_Item = 1
                        Numero_Item_XML = 0

                        'GRAVA ARQUIVO XML NA BIBLIOTECA DE DOCUMENTOS
                        If Codigo_Nota_Cursor > 0 Then

                            'GRAVAR DOCUMENTOS ITENS
                            frm_Principal.st_Status.Text = "Aguarde... Gravando NF-e na Biblioteca de Documentos."
                            Application.DoEvents()
                            ' The query on CD_ARQUIVO = 0 opens an updatable recordset with the
                            ' table's columns. AddNew and Update then insert a row that includes
                            ' the binary IM_ARQUIVO column.
                            Dim RsArquivo As New ADODB.Recordset
                            With RsArquivo
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                Sql = "SELECT * FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS WHERE (CD_ARQUIVO = 0)"
                                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                Sql = ""
                                .AddNew()

                                .Fields("CD_USUARIO").Value = Codigo_Usuario
                                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                .Fields("DS_ARQUIVO").Value = "NFe - Arquivo XML"
                                .Fields("DS_FORM").Value = "frm_Outras_Notas"
                                ' Links the library entry to the new note through CD_REFERENCIA,
                                ' together with the form name in DS_FORM.
                                .Fields("CD_REFERENCIA").Value = Codigo_Nota_Cursor

                                If IsNumeric(CodigoPastaDocumentosXMLNFE) Then
                                    .Fields("CD_PASTA").Value = CodigoPastaDocumentosXMLNFE
                                End If

                                ' Takes the extension from the end of the path. For
                                ' "C:\nfe\nota.xml", Right(5) is "a.xml", which has no leading
                                ' dot, so Right(4) gives ".xml". A five-character tail such as
                                ' ".json" is taken whole. Other extension lengths leave the field
                                ' unset.
                                If Mid(Strings.Right(ed_ArquivoXML.Text, 5), 1, 1) = "." Then
                                    .Fields("DS_EXTENSAO_ARQUIVO").Value = Strings.Right(ed_ArquivoXML.Text, 5)
                                ElseIf Mid(Strings.Right(ed_ArquivoXML.Text, 4), 1, 1) = "." Then
                                    .Fields("DS_EXTENSAO_ARQUIVO").Value = Strings.Right(ed_ArquivoXML.Text, 4)
                                End If

                                If Trim(ed_ArquivoXML.Text) <> "" Then
                                    If File.Exists(ed_ArquivoXML.Text) Then
                                        ' Reads the whole file into one byte array sized from the
                                        ' file length, which is stored in IM_ARQUIVO.
                                        Dim fs As New FileStream(ed_ArquivoXML.Text, FileMode.Open, FileAccess.Read)
                                        Dim buffer(fs.Length - 1) As Byte
                                        fs.Read(buffer, 0, buffer.Length)
                                        fs.Close()
                                        .Fields("IM_ARQUIVO").Value = buffer
                                    End If
                                End If
                                ' The timestamp comes from the server through
                                ' Busca_DataHora_Servidor, not from the local clock.
                                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                .Update()
                                .Close()
                            End With

                            'BUSCA ITENS
                            With RsItens
                                ' Reads the items of the current header by access key and user, in
                                ' staging order. That order defines Numero_Item_XML in the second
                                ' pass.
                                Sql = "SELECT * FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE NR_CHAVE_NFE = '" & Replace(RsGeral.Fields("NR_CHAVE_NFE").Value & "", "'", "''") & "' AND CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ID"
                                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsItens, Sql)
                                Sql = ""

                                If .RecordCount > 0 Then

                                    Dim produtosNaoConfiguradosParaFornecedor As String = ""

                                    ' This first pass only validates. An item qualifies when it
                                    ' has no linked internal material, the partner is not the
                                    ' branch and internal-code mode is off. Such an item must have
                                    ' a mapping in TBL_MATERIAIS_FORNECEDOR. Unmapped items are
                                    ' collected into one report instead of stopping at the first.
                                    While Not .EOF

                                        If Not IsNumeric(.Fields("CD_MATERIAL_VINCULADO").Value) Then
                                            If Cd_Entidade_Fornecedor <> Cd_Entidade_Destinatario And Not utilizarCodigoInternoImportacaoXML Then
                                                frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Produto no Sistema: " & .Fields("CD_MATERIAL").Value & " NFe: " & RsGeral.Fields("NR_DOCUMENTO").Value
                                                Application.DoEvents()
                                                Codigo_Material = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL_FORNECEDOR = '" & Replace(.Fields("CD_MATERIAL").Value & "", "'", "''") & "' AND CD_FORNECEDOR = " & Cd_Entidade_Fornecedor, "", "")
                                                If Not IsNumeric(Codigo_Material) Then

                                                    ' The partner heading is added only once, checked by
                                                    ' searching the text accumulated so far.
                                                    If produtosNaoConfiguradosParaFornecedor.IndexOf($"PRODUTOS NÃO CONFIGURADOS PARA O FORNECEDOR: {Cd_Entidade_Fornecedor}") < 0 Then
                                                        produtosNaoConfiguradosParaFornecedor &= "PRODUTOS NÃO CONFIGURADOS PARA O FORNECEDOR: " & Cd_Entidade_Fornecedor & vbNewLine & vbNewLine
                                                    End If

                                                    ' "{0,-11}" left-aligns the code plus ": " in an
                                                    ' 11-character column. For example, "AB12: " becomes
                                                    ' "AB12:" followed by six spaces, then the
                                                    ' description. Codes longer than nine characters
                                                    ' push the description right without truncation.
                                                    produtosNaoConfiguradosParaFornecedor &= String.Format("{0,-11}", .Fields("CD_MATERIAL").Value & ": ") & .Fields("DS_MATERIAL").Value & vbNewLine & vbNewLine

                                                End If
                                            End If
                                        End If

                                        .MoveNext()
                                    End While

                                    If Trim(produtosNaoConfiguradosParaFornecedor) <> "" Then

                                        ' Each entry ends in two line breaks. Dropping the last
                                        ' two characters removes one vbNewLine (CR LF) and leaves
                                        ' a single trailing break.
                                        produtosNaoConfiguradosParaFornecedor = Mid(produtosNaoConfiguradosParaFornecedor, 1, Len(produtosNaoConfiguradosParaFornecedor) - 2)

                                        ' The report is handed over through txt_DescCampo, and the
                                        ' transaction is cancelled before the validation form is
                                        ' shown. The header and the library row have already been
                                        ' written inside that transaction.
                                        txt_DescCampo = produtosNaoConfiguradosParaFornecedor

                                        Transacao_Cancelar(Me)
                                        MsgBox("Existem Produtos não Configurados para o Fornecedor: " & Cd_Entidade_Fornecedor, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        Centra_Pesquisa_Sem_Maximizar(frm_Validacao_Importacao_Produtos)
                                        Loading_Fim(False)

                                        Exit Sub

                                    End If

                                    'BUSCA CST DO FORNECEDOR SE FOR DIFERENTE DA FILIAL DESTINATARIO
                                    .MoveFirst()
                                    ' This second pass writes the items. Numero_Item_XML counts
                                    ' every staged item and selects the import-declaration rows,
                                    ' while Codigo_Item advances only for items actually written.
                                    ' For example, with three staged items where the second is not
                                    ' found, XML positions run 1, 2, 3 but note items run 1, 2.
                                    ' The third item's declaration rows are then stored as note
                                    ' item 2.
                                    While Not .EOF
                                        Numero_Item_XML += 1
                                        ' The form's CME is the default for each item. It is reset
                                        ' here so an override from the previous item does not
                                        ' carry over.
                                        Codigo_CME = txt_CME.Text
                                        Descricao_CME = lbl_CME.Text

                                        ' For a foreign partner, a linked material code wins;
                                        ' otherwise the supplier mapping is used. For the branch
                                        ' itself, the mapping is tried first with the linked code
                                        ' as fallback, unless internal-code mode is on. In that
                                        ' mode the XML code is taken directly as the internal
                                        ' code.
                                        If Cd_Entidade_Fornecedor <> Cd_Entidade_Destinatario Then
                                            If IsNumeric(RsItens.Fields("CD_MATERIAL_VINCULADO").Value) Then
                                                Codigo_Material = RsItens.Fields("CD_MATERIAL_VINCULADO").Value
                                            Else
                                                frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Produto no Sistema: " & .Fields("CD_MATERIAL").Value & " NFe: " & RsGeral.Fields("NR_DOCUMENTO").Value
                                                Application.DoEvents()
                                                Codigo_Material = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL_FORNECEDOR = '" & Replace(.Fields("CD_MATERIAL").Value & "", "'", "''") & "' AND CD_FORNECEDOR = " & Cd_Entidade_Fornecedor, "", "")
                                            End If
                                        Else
                                            If Not utilizarCodigoInternoImportacaoXML Then
                                                Codigo_Material = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL_FORNECEDOR = '" & Replace(.Fields("CD_MATERIAL").Value & "", "'", "''") & "' AND CD_FORNECEDOR = " & Cd_Entidade_Fornecedor, "", "")
                                                If Codigo_Material = "" AndAlso IsNumeric(RsItens.Fields("CD_MATERIAL_VINCULADO").Value) Then Codigo_Material = RsItens.Fields("CD_MATERIAL_VINCULADO").Value
                                            Else
                                                Codigo_Material = RsItens.Fields("CD_MATERIAL").Value
                                            End If
                                        End If

                                        ' Normalises the code so it can be concatenated into SQL
                                        ' as a number. Empty or incompatible codes become "0".
                                        ' Long.TryParse with the invariant culture rewrites
                                        ' "00123" as "123" and turns "12.5" into "0".
                                        If Codigo_Material = "" Then Codigo_Material = "0"

                                        If Not Codigo_Material_Compativel(Codigo_Material) Then
                                            Codigo_Material = "0"
                                        End If

                                        Dim Codigo_Material_Numerico As Long
                                        If Long.TryParse(Codigo_Material, NumberStyles.Integer, CultureInfo.InvariantCulture, Codigo_Material_Numerico) Then
                                            Codigo_Material = Codigo_Material_Numerico.ToString(CultureInfo.InvariantCulture)
                                        Else
                                            Codigo_Material = "0"
                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto " & .Fields("CD_MATERIAL").Value & " existe."
                                        Application.DoEvents()
                                        ' When no TBL_MATERIAIS row has this code, the user is
                                        ' told and the item is skipped. Nothing is inserted for it
                                        ' and Codigo_Item does not advance.
                                        If retornarValorConsulta(Of Integer)($"SELECT COUNT(*) FROM TBL_MATERIAIS WHERE CD_MATERIAL = {Codigo_Material}", 0, False) = 0 Then
                                            MsgBox("Produto [" & .Fields("CD_MATERIAL").Value & "] não foi Localizado no Sistema!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                            Codigo_Material = ""
                                            Produto_Descricao = ""
                                        Else
                                            ' CME precedence, from lowest to highest: the form
                                            ' value, then the tax grid's entry CME for this
                                            ' partner, material and Ds_UF_Entidade, then a numeric
                                            ' CME staged on the item itself. The grid CME is taken
                                            ' only when the first row has a numeric
                                            ' CD_CME_ENTRADA.
                                            dsGrade = Get_Grade_Tributaria(Me, "", Cd_Entidade_Fornecedor, Codigo_Material, Ds_UF_Entidade, True, 0, 0)
                                            If dsGrade.Tables.Count > 0 AndAlso dsGrade.Tables(0).Rows.Count > 0 Then
                                                If IsNumeric(dsGrade.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString) Then
                                                    Codigo_CME = dsGrade.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString
                                                    Descricao_CME = dsGrade.Tables(0).Rows(0)("DS_CME_ENTRADA").ToString
                                                End If
                                            End If
                                            If IsNumeric(RsItens.Fields("CD_CME").Value) Then
                                                Codigo_CME = RsItens.Fields("CD_CME").Value
                                                ' A staged CME without a description gets it from
                                                ' the Cme service on a new connection string.
                                                ' Otherwise the staged description is kept.
                                                If String.IsNullOrEmpty(RsItens.Fields("DS_CME").Value) Then
                                                    Descricao_CME = New Mivorio.Empresarial.Servico.Cme(Procedures.GetConnectionString()).BuscarDescricaoCME(Codigo_CME)
                                                Else
                                                    Descricao_CME = RsItens.Fields("DS_CME").Value
                                                End If
                                            End If

                                            Dim Indicador_Importacao As Boolean = False
                                            If Not IsDBNull(Codigo_CME) Then
                                                ' X_II of the chosen CME decides whether the staged
                                                ' II base and value are copied to the item.
                                                ' Otherwise both are written as 0.
                                                If IsNumeric(Codigo_CME) Then Indicador_Importacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_II", "TBL_CME", "CD_CME = " & Codigo_CME, "", "")
                                            End If

                                            'ATUALIZAR CAMPO X_ATIVO DO PRODUTO CASO EXISTA
                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Produto."
                                            Application.DoEvents()
                                            ' Any material that was found is marked active
                                            ' (X_ATIVO = 1), and its hash is refreshed because the
                                            ' row changed.
                                            CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET X_ATIVO = 1 WHERE CD_MATERIAL = " & Codigo_Material)
                                            GravarMD5($"CD_MATERIAL = {Codigo_Material}", "TBL_MATERIAIS", "")

                                            'BUSCAR NCM DO PRODUTO
                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Informações do Produto."
                                            Application.DoEvents()
                                            Dim RsProduto As New ADODB.Recordset
                                            With RsProduto
                                                .ActiveConnection = CnBanco
                                                .CursorLocation = CursorLocationEnum.adUseClient
                                                ' The item description comes from the internal
                                                ' material, not from the XML. An NCM is queued only
                                                ' when the material has none and the staged item
                                                ' carries a numeric one.
                                                Sql = "SELECT CD_NCM, DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Codigo_Material
                                                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsProduto, Sql)
                                                Sql = ""

                                                If .RecordCount > 0 Then
                                                    Produto_Descricao = .Fields("DS_MATERIAL").Value
                                                    If IsDBNull(.Fields("CD_NCM").Value) Then
                                                        If IsNumeric(RsItens.Fields("CD_NCM").Value) Then
                                                            mensagensNCMs.Add(Codigo_Material & "#" & RsItens.Fields("CD_NCM").Value)
                                                        End If
                                                    End If
                                                End If

                                                .Close()
                                                RsProduto = Nothing
                                            End With

                                            Dim Codigo_CST_IBS_CBS As Object = Nothing
                                            Dim Codigo_Classificacao_Tributaria_IBS_CBS As Object = Nothing
                                            ' IBS/CBS codes come from the classification of the
                                            ' final CME. When none exists, both are interpolated
                                            ' as empty quoted strings.
                                            Dim ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(Codigo_CME)

                                            If ClassificacaoTributaria IsNot Nothing Then
                                                Codigo_CST_IBS_CBS = ClassificacaoTributaria.CodigoCstIbsCbs
                                                Codigo_Classificacao_Tributaria_IBS_CBS = ClassificacaoTributaria.CodigoClassificacaoTributaria
                                            End If

                                            'GRAVAÇÃO DO ITEM
                                            frm_Principal.st_Status.Text = "Aguarde... Gravando Produto: " & Codigo_Material
                                            Application.DoEvents()
                                            ' Copies the item from its staged row by CD_ID, so
                                            ' both column lists must stay aligned. Descricao_CME
                                            ' has its quotes doubled, while the material
                                            ' description has them removed entirely. Three columns
                                            ' are renamed on the way:
                                            ' NR_MARGEM_SITUACAO_TRIBUTARIA feeds AL_MARGEM_SUBST,
                                            ' VL_DESCONTO feeds VL_DESCONTO_ITEM, and
                                            ' DS_OBS_PRODUTO feeds DS_INFO_ADICIONAL_NFE.
                                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA,          CD_ITEM,         CD_MATERIAL,         CD_LOTE,                                                            CD_ALMOXARIFADO,                                                                    CD_CME,           DS_CME,          CD_VENDEDOR,         CD_USUARIO,             CD_USUARIOAT,            DS_MATERIAL,                         DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, VL_ICMS, VL_BASE_ICMS, AL_ICMS_SUBST, Al_FCP_ST_RET, VL_FCP_ST_RET, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, AL_MARGEM_SUBST,               AL_IPI, VL_IPI, PR_REDUCAO, VL_FCP_ST, PR_REDUCAO_ST, PR_DESCONTO, VL_DESCONTO_ITEM, DS_INFO_ADICIONAL_NFE, DT_CADASTRO, DT_ATUALIZACAO, VL_ADUANEIRO_IMPORTADO_NFE,  VL_BASE_II_IMPORTADO_NFE,                                   VL_II_IMPORTADO_NFE,                               VL_IOF_IMPORTADO_NFE, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" &
                                                            "SELECT                                " & Codigo_Nota_Cursor & ", " & Codigo_Item & ", " & Codigo_Material & ", " & IIf(Trim(txt_Lote.Text) = "", "NULL", txt_Lote.Text) & ", " & IIf(IsNumeric(txt_Almoxarifado.Text), txt_Almoxarifado.Text, "NULL") & ", " & Codigo_CME & ", '" & Replace(Descricao_CME, "'", "''") & "', " & Cd_Entidade & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & Replace(Produto_Descricao, "'", "") &
                                                            "', DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, VL_ICMS, VL_BASE_ICMS, AL_ICMS_SUBST, Al_FCP_ST_RET, VL_FCP_ST_RET, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, AL_IPI, VL_IPI, PR_REDUCAO, VL_FCP_ST, PR_REDUCAO_ST, PR_DESCONTO, VL_DESCONTO,      DS_OBS_PRODUTO,        GETDATE(),   GETDATE(),      VL_ADUANEIRO,               " & IIf(Indicador_Importacao, "VL_BASE_II", 0) & ",              " & IIf(Indicador_Importacao, "VL_II", 0) &
                                                            $",               VL_IOF, '{Codigo_CST_IBS_CBS}', '{Codigo_Classificacao_Tributaria_IBS_CBS}' FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE CD_ID = " & .Fields("CD_ID").Value)
                                            ' The hash is keyed by note and item, so it must run
                                            ' after the insert and before Codigo_Item advances.
                                            GravarMD5($"CD_NOTA = {Codigo_Nota_Cursor} AND CD_ITEM = {Codigo_Item}", "TBL_NOTAS_EMITIDAS_ITENS", "")

                                            'GRAVA INFORMAÇÕES DA DECLARACAO DE IMPORTACAO PELO OBJETO TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO
                                            frm_Principal.st_Status.Text = "Aguarde... Gravando Declaração Importação."
                                            Application.DoEvents()
                                            ' Declaration rows are selected by the item's XML
                                            ' position and the user, then stored under the note's
                                            ' item number. When there are no such rows, nothing is
                                            ' inserted.
                                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO(CD_NOTA,      CD_ITEM_NF, CD_ITEM,     CD_USUARIO,             CD_USUARIOAT,       DT_CADASTRO, DT_ATUALIZACAO, NR_DOCUMENTO_DI, DT_REGISTRO_DI, DS_LOCAL_DESEMBARACO, DS_UF_DESEMBARACO, DT_DESEMBARACO, CD_EXPORTADOR, NR_VIA_TRANSPORTE_INTERNACIONAL,  NR_FORMA_IMPORTACAO, VL_ADICIONAL_FRETE_RENOVACAO_MARINHA, CD_ADQUIRENTE_ENCOMENDANTE)" & $"SELECT                                                     {Codigo_Nota_Cursor}, {Codigo_Item}, CD_ITEM, {Codigo_Usuario}, {Codigo_Usuario}, GETDATE(),   GETDATE(),      NR_DOCUMENTO_DI, DT_REGISTRO_DI, DS_LOCAL_DESEMBARACO, DS_UF_DESEMBARACO, DT_DESEMBARACO, CD_EXPORTADOR, NR_TIPO_TRANSPORTE_INTERNACIONAL, NR_TIPO_INTERMEDIO,  VL_ADIC_FRETE_RENOV_MARINHA,          CD_ADQUIRENTE_ENCOMENDANTE FROM DBO.TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO WHERE CD_ITEM_NF = {Numero_Item_XML} AND CD_USUARIO = {Codigo_Usuario}")

                                            'GRAVA INFORMAÇÕES DA DECLARACAO DE IMPORTACAO PELO OBJETO TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO_ADICOES
                                            frm_Principal.st_Status.Text = "Aguarde... Gravando Adições Importação."
                                            Application.DoEvents()
                                            ' Additions use the same matching as the declaration
                                            ' rows.
                                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES (CD_NOTA,      CD_ITEM_NF, CD_ITEM,     CD_USUARIO,             CD_USUARIOAT,       DT_CADASTRO, DT_ATUALIZACAO, NR_ADICAO, NR_ADICAO_SEQUENCIAL, CD_FABRICANTE)" & $"SELECT                                                              {Codigo_Nota_Cursor}, {Codigo_Item}, CD_ITEM, {Codigo_Usuario}, {Codigo_Usuario}, GETDATE(),   GETDATE(),      NR_ADICAO, NR_ADICAO_SEQUENCIAL, CD_FABRICANTE FROM DBO.TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE CD_ITEM_NF = {Numero_Item_XML} AND CD_USUARIO = {Codigo_Usuario}")

                                            'CALCULAR IMPOSTOS
                                            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                                            Application.DoEvents()
                                            ' Taxes are computed per item by the stored procedure,
                                            ' after the item row exists. It receives the note, the
                                            ' item, the final CME and the material.
                                            CnBanco.Execute("SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS " & Codigo_Nota_Cursor & "," & Codigo_Item & "," & Codigo_CME & "," & Codigo_Material)

                                            ' Advances only after a successful write, so note item
                                            ' numbers stay consecutive.
                                            Codigo_Item += 1
                                            Codigo_Material = ""
                                        End If

                                        .MoveNext()
                                    End While

                                End If

                                .Close()
                            End With

                            'CALCULAR TOTAIS
                            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                            Application.DoEvents()
                            ' Totals are recalculated first. Freight, insurance and other amounts
                            ' are then overwritten with the staged header values.
                            CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & Codigo_Nota_Cursor)

                            'ATUALIZAR VALORES DE FRETE/SEGURO/OUTRAS
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Outros Valores NF-e : " & RsGeral.Fields("NR_DOCUMENTO").Value
                            Application.DoEvents()
                            ' CDbl formats the number with the current culture, and any comma is
                            ' turned into a dot for the SQL literal. For example, 12,5 under a
                            ' Portuguese locale becomes "12.5". Double-to-string conversion adds
                            ' no thousands separators, so only the decimal comma needs replacing.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = " & Replace(CDbl(RsGeral.Fields("VL_FRETENF").Value), ",", ".") & ", VL_SEGURO = " & Replace(CDbl(RsGeral.Fields("VL_SEGURO").Value), ",", ".") & ", VL_OUTRAS = " & Replace(CDbl(RsGeral.Fields("VL_OUTRAS").Value), ",", ".") & " WHERE CD_NOTA = " & Codigo_Nota_Cursor)

                            ' A discount is written only when positive; otherwise VL_DESCONTO is
                            ' left as it is.
                            If CDbl(RsGeral.Fields("VL_DESCONTO").Value) > 0 Then
                                'BUSCA CADASTRO DE DESCONTOS
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Descontos"
                                Application.DoEvents()
                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_DESCONTO = " & Replace(CDbl(RsGeral.Fields("VL_DESCONTO").Value), ",", ".") & " WHERE CD_NOTA = " & Codigo_Nota_Cursor)
                            End If

                            ' The header hash is refreshed after the totals, freight and discount
                            ' updates have changed the row.
                            GravarMD5($"CD_NOTA = {Codigo_Nota_Cursor}", "TBL_NOTAS_EMITIDAS", "")

                            'GERAR DUPLICATAS
                            frm_Principal.st_Status.Text = "Aguarde... Verificando Intervalos Fr. Pagamento."
                            Application.DoEvents()
                            Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text)
                            ' Reloads the note just written as an OutrasNotas entry through the
                            ' repository, over the same CnBanco connection the transaction uses.
                            Dim lancamentoOutrasNotas As Mivorio.Empresarial.Entities.Faturamento.OutrasNotas.OutrasNotas = CType(New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio(New Mivorio.Empresaria.DBO.Repositorios.RepositorioBaseAdodb(CnBanco)).ObterLancamento(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OutrasNotas, Codigo_Nota_Cursor), Mivorio.Empresarial.Entities.Faturamento.OutrasNotas.OutrasNotas)
                            ' Instalments are generated only if at least one item was written. If
                            ' every item was skipped, the whole import is cancelled and reported
                            ' as not done.
                            If Busca_Count("TBL_NOTAS_EMITIDAS_ITENS", $"CD_NOTA = {lancamentoOutrasNotas.Codigo}") > 0 Then
                                GerarParcelas(lancamentoOutrasNotas)
                            Else
                                Transacao_Cancelar(Me)
                                Loading_Fim(False)
                                MsgBox("IMPORTAÇÃO NÃO REALIZADA", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                Exit Sub
                            End If

                        End If

                        .MoveNext()

                    End While

                    ' Runs once after all headers. Each queued entry is split on "#" into material
                    ' and NCM, so "123#45678901" sets CD_NCM on material 123. The NCM is checked
                    ' as numeric again before the update.
                    If mensagensNCMs.Count > 0 Then
                        If MsgBox("EXISTEM PRODUTOS COM O CÓDIGO NCM DESATUALIZADOS!" & vbNewLine & vbNewLine &
                                      "DESEJA ATUALIZAR OS CÓDIGOS NCM's?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Dim ncm() As String
                            For i As Long = 0 To mensagensNCMs.Count - 1
                                ncm = Split(mensagensNCMs(CInt(i)), "#")
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando NCM Produtos"
                                Application.DoEvents()
                                If IsNumeric(ncm(CInt(1))) Then
                                    CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET CD_NCM = '" & ncm(CInt(1)) & "' WHERE CD_MATERIAL = " & ncm(CInt(0)))
                                    GravarMD5($"CD_MATERIAL = {ncm(CInt(0))}", "TBL_MATERIAIS", "")
                                End If
                            Next
                        End If
                    End If

                    ' A non-empty value only produces a warning; the import still commits.
                    If Not _CNPJAdquirenteEncomendanteNaoCadastrado.Equals("") Then
                        MsgBox("Atenção: Adquirente / Encomendante das Mercadorias não cadastrado no sistema. Para que o mesmo seja vinculado no sistema é necessário estar previamente cadastrado." & vbNewLine & vbNewLine & $"CNPJ do Adquirente / Encomendante: {_CNPJAdquirenteEncomendanteNaoCadastrado}", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    End If

                    ' Commit. If it fails, the handler exits without the closing totals and the
                    ' success message.
                    If Not Transacao_Finalizar(Me) Then
                        Exit Sub
                    End If

                End If
            End With

            'CALCULAR TOTAIS
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            ' Runs after the commit. When importarImpostosXmlNfe is False, the totals procedure
            ' runs again and Verifica_Regra_Impostos is called for the note with argument 2.
            Call _outrasNotasServico.GravarValorTotalOutrasNotasImportacao(Codigo_Nota_Cursor, txt_CME.Text)

            If Not importarImpostosXmlNfe Then
                CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & Codigo_Nota_Cursor)
                Verifica_Regra_Impostos(Me, Codigo_Nota_Cursor, 2)
            End If

            'FECHANDO DataSets
            If RsGeral.State = 1 Then RsGeral.Close()
            RsGeral = Nothing
            If RsItens.State = 1 Then RsItens.Close()
            RsItens = Nothing
            If RsItens_Omissos.State = 1 Then RsItens_Omissos.Close()
            RsItens_Omissos = Nothing
            ' Loading_Fim runs before the success message, so the message is not shown behind the
            ' loading display.
            Loading_Fim(False)

            MsgBox("IMPORTAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Cursor.Current = Cursors.Default
            ' Codigo_Pesquisado receives the new note code before the form closes.
            Codigo_Pesquisado = Codigo_Nota_Cursor

            Me.Close()

        Catch ex As Exception
            ' The rollback is wrapped so that any error it raises is ignored and the original
            ' exception still reaches Trata_Erros.
            Try
                Procedures.Transacao_Cancelar(Me)
            Catch
            End Try
            ' The message includes this handler's name next to the form name for the error record.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
