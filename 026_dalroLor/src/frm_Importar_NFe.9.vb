' Imports one staged NF-e, chosen by its access key, into the billing-note tables and, when the
' form asks for it, into receivables. Header and item rows for the current user are read from the
' TMP_NFE_IMPORTAR staging tables. Each header becomes a TBL_NOTAS_FATURAMENTO record built with
' INSERT … SELECT, followed by its items (with stock and tax procedures run per item), a copy of
' the XML in the document library, totals and the optional XML installments. When the financial
' option is Sim, a receivable title is created from the note, and its installments are either
' copied from the note's installments or split across the payment method's day intervals. Form
' fields and form-level flags such as _importarParcelasParaTodas and _importacaoSucesso are shared
' with the callers. After the loop, the last note created is totalled, checked against the tax
' rules and passed to accounting validation.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Dominio.Entidades
Imports dalroLor._Importar_NFe
Imports Mivorio.Empresarial.Servico
Imports jalneMex.Contabilizacao

Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs the whole import for one access key. Nr_Chave selects both the staged rows and the
    ''' in-memory Nota entries. The code compares contador with 0 only to decide whether the
    ''' batch-wide installment question is offered, so the caller passes 0 for the first key of a
    ''' batch. The method returns without writing anything when the key is blank, the series is
    ''' invalid, nothing is staged for the key, or the accounting period is closed.
    ''' </summary>
    Private Sub Importar_Nota_Faturamento(ByVal Nr_Chave As String, ByVal contador As Integer)
        ' A blank or whitespace-only key leaves before the Try block, so no query runs and the
        ' success counter is not incremented.
        If Trim(Nr_Chave) = "" Then
            Exit Sub
        End If

        Try
            ' Holds the identity of the note created in the current loop pass and is set back to 0
            ' for each header. It is still read after the Sair label, so when no note is created
            ' the final totals, tax-rule and accounting calls all receive 0.
            Dim Cd_Lancamento As Long = 0
            Dim Sql As String

            'Trecho de Variaveis De Grade Tributaria
            Dim Rs_GradeTributaria As DataSet

            'Trecho de Código
            If IsNumeric(txt_SerieNF.Text) = False Then
                ' A non-numeric series only marks the field through the error provider. The abort
                ' happens in the check that follows, which also sees any other field errors
                ' already marked on the form.
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Nothing is looked up or inserted while any control carries an error-provider
            ' message; focus is moved to a flagged control so the user can correct it and run the
            ' import again.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The CME code and description start from the form fields for every item and may be
            ' replaced per item, first by the tax grid and then by the staged XML value.
            Dim Cd_CME As String = ""
            Dim Ds_CME As String = ""

            ' Each status change is followed by Application.DoEvents so the status bar repaints
            ' during this long run on the UI thread; DoEvents also processes other queued window
            ' messages meanwhile.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Entidade da Filial."
            Application.DoEvents()

            Dim Cd_Entidade As String = ""

            ' Client-side cursors make RecordCount return the real number of rows after opening,
            ' and the RecordCount tests throughout the method depend on that; a server-side
            ' forward-only cursor can report -1 instead.
            Dim Rs_CabecalhoXML As New ADODB.Recordset, Rs_ItensXML As New ADODB.Recordset, Rs_ParcelasXML As New ADODB.Recordset, Rs_Documentos As New ADODB.Recordset, Rs_CentroCusto As New ADODB.Recordset
            With Rs_CabecalhoXML
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With Rs_ItensXML
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With Rs_ParcelasXML
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With Rs_Documentos
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With Rs_CentroCusto
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The new Recordset is replaced at once by a reference to Rs_CabecalhoXML, so both
            ' names point to the same cursor. MoveNext on oDs_CabecalhoXML therefore moves the row
            ' that Rs_CabecalhoXML.Fields reads, which is why the loop uses both names
            ' interchangeably.
            Dim oDs_CabecalhoXML As New ADODB.Recordset
            oDs_CabecalhoXML = Rs_CabecalhoXML
            ' Headers are limited to this key and the current user and are ordered by CD_ID, so
            ' several staged headers with the same key are processed in staging order. Single
            ' quotes in the key are doubled to keep it inside the SQL literal.
            Sql = "SELECT * FROM DBO.TMP_NFE_IMPORTAR WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "' AND CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ID"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_CabecalhoXML, Sql)
            Sql = String.Empty

            ' With no staged header the method leaves before the loop. The totals and cleanup
            ' after Sair are skipped and _importacaoSucesso is not incremented.
            If Rs_CabecalhoXML.RecordCount <= 0 Then
                Exit Sub
            End If

            ' Contador_Itens numbers the items of the current note from 1. It advances only when
            ' an item is actually inserted, so skipped products leave no gaps in CD_ITEM.
            Dim Contador_Itens As Long = 0 'Contador Itens
            ' Contador_Parcelas gives NR_PARCELA values 1, 2, 3 and so on to the staged
            ' installments, in CD_ID order.
            Dim Contador_Parcelas As Long = 0 ' Contador Friente Conta Parcela Financeiro Faturamento
            Dim Cd_Produto As String = "" ' - Guarda Codigo Produto
            Dim Ds_Produto As String = "" 'Guarda Descrição do material
            Dim caminhoXMLArmazenado As String = "" 'Caminho do XML Armazenado Erp com movimentação
            ' Receives the CD_PASTA of the library folder named XML NFE FATURAMENTO; it is written
            ' to the stored file only when it is numeric.
            Dim codigoConsultaNfse As String = "" ' - Guarda o codigo pasta da consulta NFSE

            Dim cdFilial As Integer

            ' Will hold the CD_ENTIDADE of the resolved branch, which is the salesperson value for
            ' items when txtVendedor is not numeric.
            Dim lancamento As String = ""

            ' Deferred LINQ filter over the Nota collection by cNF. It is evaluated when Count and
            ' ElementAtOrDefault run, so it reflects the collection at that moment, and only the
            ' first match supplies the XML that is stored.
            Dim notasDaChave = Nota.Where(Function(notaImportada) notaImportada.cNF = Nr_Chave)

            'BUSCA A ENTIDADES, VERIFICAR SE ELE ESTA CADASTRADO E FAZER O LANCAMENTO
            While Not oDs_CabecalhoXML.EOF

                ' The staged CD_FORNECEDOR is looked up as an entity in the company/branch view. A
                ' supplier that is not one of the group's branches finds no row here, and the next
                ' test treats a 0 result by switching to the logged-in branch Codigo_Filial.
                cdFilial = retornarValorConsulta(Of Integer)($"SELECT CD_FILIAL FROM SEL_EMPRESAS_FILIAIS WHERE CD_ENTIDADE =  {oDs_CabecalhoXML.Fields("CD_FORNECEDOR").Value}", 0, False)

                If cdFilial = 0 Then 'FILIAL É 0 E NÃO PODE TER ENTRADA COM A FILIAL ZERO
                    cdFilial = Codigo_Filial
                End If

                ' The company is taken from whichever branch was chosen above, so the
                ' closed-period check, the header insert and the stock procedure all use a
                ' matching company/branch pair.
                Dim cd_Empresa As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_EMPRESA FROM SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL =  {cdFilial}", 0, False)

                ' A closed period for the emission date ends the whole method with Exit Sub, not
                ' just this header. Later staged headers are not processed, and the totals,
                ' tax-rule, accounting and cleanup steps after Sair do not run.
                If PeriodoContabilFechadoNota(cd_Empresa, cdFilial, Rs_CabecalhoXML.Fields("DT_EMISSAO").Value, Rs_CabecalhoXML.Fields("DT_EMISSAO").Value, Rs_CabecalhoXML.Fields("NR_DOCUMENTO").Value) Then
                    Exit Sub
                End If

                ' Branch entity filtered by both branch and company; later it is used only as the
                ' salesperson fallback in the item insert.
                lancamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & cdFilial & " AND CD_EMPRESA = " & cd_Empresa, "", "")

                'Cod. do fornecedor
                frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Fornecedor"
                Application.DoEvents()
                ' Reread from the staging row by CD_ID; it is the supplier key for mapping
                ' supplier product codes through TBL_MATERIAIS_FORNECEDOR.
                Dim Lanc_Fornecedor As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORNECEDOR", "TMP_NFE_IMPORTAR", "CD_ID = " & Rs_CabecalhoXML.Fields("CD_ID").Value, "", "")

                'Cod. da Filial
                frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Entidade Filial"
                Application.DoEvents()
                ' The branch's own entity. Comparing it with Lanc_Fornecedor tells whether the
                ' note was issued by an outside supplier or by the branch itself, and that choice
                ' selects the product-code rules for items.
                Dim Lanc_Filial As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & cdFilial, "", "")

                'VERIFICA SE TEM CADASTRO COM ESSA CHAVE DE NOTA FISCAL
                Cd_Lancamento = 0

                Cursor.Current = Cursors.WaitCursor
                ' Duplicate guard: an existing billing note with the same key returns its
                ' CD_LANCAMENTO. When no row exists the result is Nothing, which VB treats as
                ' equal to "" in the test below, so the import continues.
                Dim Lanc_Cabecalho As String = retornarValorConsulta(Of String)($"SELECT CD_LANCAMENTO FROM TBL_NOTAS_FATURAMENTO WHERE NR_CHAVE_NFE = '{Replace(Nr_Chave, "'", "''")}'", Nothing, False)

                If Lanc_Cabecalho <> "" Then
                    MsgBox($"A NFe {Rs_CabecalhoXML.Fields("NR_DOCUMENTO").Value} já foi importada no sistema, NFe Código: {Lanc_Cabecalho}", MsgBoxStyle.Information, My.Application.Info.Title)
                    ' GoTo Sair leaves the header loop at once. Remaining staged headers are not
                    ' processed, and the steps after Sair run with Cd_Lancamento still 0.
                    GoTo Sair
                End If

                'Inserir Cabeçalho
                frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho NF-e : " & Rs_CabecalhoXML.Fields("NR_DOCUMENTO").Value
                Application.DoEvents()
                ' The header is an INSERT … SELECT from the one staging row, mixing staging
                ' columns with form values and constants: CD_STATUS 2, CD_ORIGEM_DADOS 2,
                ' CD_SINTEGRA 55, DS_ESPECIE 'NFE', DT_SAIDA equal to DT_EMISSAO, and DS_OBS
                ' prefixed with the document number and key. The single staged IBS/CBS base fills
                ' the CBS, municipal and state base columns alike. The one ? placeholder is
                ' CD_VENDEDOR, given as txtVendedor converted to Long, or DBNull when the field is
                ' not numeric.
                Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (CD_FILIAL,             CD_EMPRESA       , CD_STATUS, CD_CLIENTE, CD_VEICULO, CD_TRANSPORTADOR,     CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,      CD_FRETE, CD_ORIGEM_DADOS, CD_SINTEGRA,     CD_USUARIO,             CD_USUARIOAT,           CD_MENSAGEM,                                        DT_HORA_LCTO, DT_EMISSAO, CD_SERIE_NF,           NR_DOCUMENTO, NR_CHAVE_NFE, DT_SAIDA,   DT_CADASTRO, DT_ATUALIZACAO, DS_ESPECIE, DS_OBS                                                                                                                                   , CD_TABELA_CONTABIL                                                            , VL_CBS, VL_BASE_CBS    , VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, CD_VENDEDOR)" & "SELECT                             " & cdFilial & ", " & cd_Empresa & ",                    2,        CD_CLIENTE, CD_VEICULO, CD_TRANSPORTADOR, " & txt_Carteira.Text & ", " & txt_FrPagto.Text & ",      CD_FRETE, 2,               55,          " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & IIf(IsNumeric(txt_OBSSped.Text), txt_OBSSped.Text, "NULL") & ", GETDATE()   , DT_EMISSAO, " & txt_SerieNF.Text & ", NR_DOCUMENTO, NR_CHAVE_NFE, DT_EMISSAO, GETDATE(),   GETDATE(),      'NFE',     'IMPORTADO XML NFE, NOTA FISCAL NR. ' + CONVERT(VARCHAR, NR_DOCUMENTO) + ' CHAVE NFE NR. ' + CONVERT(VARCHAR, NR_CHAVE_NFE) + ' ' + DS_OBS, " & IIf(IsNumeric(txtTabelaContabil.Text), txtTabelaContabil.Text, "NULL") & ", VL_CBS, VL_BASE_IBS_CBS, VL_BASE_IBS_CBS      , VL_IBS_MUNICIPAL, VL_BASE_IBS_CBS     , VL_IBS_ESTADUAL, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, ? FROM DBO.TMP_NFE_IMPORTAR WHERE CD_ID = " & oDs_CabecalhoXML.Fields("CD_ID").Value & " ", If(IsNumeric(txtVendedor.Text), CObj(CLng(txtVendedor.Text)), DBNull.Value))
                ' Busca_Identity reads back the identity of the row just inserted, so this call
                ' relies on directly following that insert. GravarMD5 runs for the header here and
                ' again after the totals and freight updates, so it is repeated each time the
                ' header row changes.
                Cd_Lancamento = Busca_Identity("TBL_NOTAS_FATURAMENTO")
                Call GravarMD5($"CD_LANCAMENTO = {Cd_Lancamento}", "TBL_NOTAS_FATURAMENTO", "")

                'SÓ CONTINUA APARTIR DAQUI SE CRIOU CABECALHO
                'STATUS O.K!!
                If Cd_Lancamento > 0 Then
                    'Cria Pasta para armazenar XML NF Entrada na Biblioteca de Documentos
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Pasta Documentos XML NFE."
                    Application.DoEvents()
                    ' The folder is looked up by its description and inserted first when missing.
                    ' In both branches CD_PASTA is then read back by that same name for use on the
                    ' stored file.
                    If Busca_Count("TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFE FATURAMENTO'") <= 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Criando Pasta Documentos XML NFE FATURAMENTO."
                        Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TBL_BIBLIOTECA_DOCUMENTOS_PASTAS(DS_PASTA, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) VALUES ('XML NFE FATURAMENTO', " & Codigo_Usuario & "," & Codigo_Usuario & ", GETDATE(), GETDATE())")
                        codigoConsultaNfse = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFE FATURAMENTO'", "", "")
                    Else
                        codigoConsultaNfse = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFE FATURAMENTO'", "", "")
                    End If

                End If
                'VARIAVEL DO PROX.ITEM
                Contador_Itens = 1
                'RODA TODOS OS ITENS
                If Cd_Lancamento > 0 Then
                    ' Gravar o xml como documento da movimentação
                    Dim totalNotas As Integer = notasDaChave.Count

                    ' The XML copy is stored only when the in-memory Nota collection holds an
                    ' entry for this key. Its own Try means a failure shows a message while the
                    ' items are still imported.
                    If totalNotas > 0 Then
                        ' Gravar o xml como documento da movimentação
                        Try
                            frm_Principal.st_Status.Text = "Aguarde... Gravando NF-e na Biblioteca de Documentos."
                            Application.DoEvents()

                            Dim rsArquivo As New ADODB.Recordset
                            rsArquivo.ActiveConnection = CnBanco
                            rsArquivo.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' The recordset is opened with a filter on CD_ARQUIVO = 0 and used
                            ' only through AddNew and Update, so any rows it returns are never
                            ' read. The dynamic, pessimistic cursor lets Update write the new row.
                            Sql = "SELECT * FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS WHERE (CD_ARQUIVO = 0)"

                            rsArquivo.Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                            Sql = String.Empty

                            rsArquivo.AddNew()
                            rsArquivo.Fields("CD_USUARIO").Value = Codigo_Usuario
                            rsArquivo.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            rsArquivo.Fields("DS_ARQUIVO").Value = "NFe - Arquivo XML"
                            rsArquivo.Fields("DS_FORM").Value = "frm_Outras_Notas"
                            ' CD_REFERENCIA ties the stored file to the CD_LANCAMENTO of the note
                            ' just created.
                            rsArquivo.Fields("CD_REFERENCIA").Value = Cd_Lancamento

                            If IsNumeric(codigoConsultaNfse) Then
                                rsArquivo.Fields("CD_PASTA").Value = codigoConsultaNfse
                            End If

                            rsArquivo.Fields("DS_EXTENSAO_ARQUIVO").Value = ".xml"

                            ' The count test above guarantees at least one match, so
                            ' ElementAtOrDefault(0) returns the first Nota entry for the key; its
                            ' xmlNFe is converted to text and encoded as UTF-8 bytes.
                            Dim xmlBuffer = System.Text.Encoding.UTF8.GetBytes(notasDaChave.ElementAtOrDefault(0).xmlNFe.ToString())

                            Dim xmlStream As New System.IO.MemoryStream(xmlBuffer)

                            ' VB array bounds are upper indexes, so Length - 1 gives exactly
                            ' Length bytes. A 5000-byte XML declares indexes 0 to 4999, and the
                            ' single Read that follows fills them from the MemoryStream.
                            Dim xmlConteudoBytes(xmlStream.Length - 1) As Byte

                            xmlStream.Read(xmlConteudoBytes, 0, xmlConteudoBytes.Length)

                            xmlStream.Close()

                            rsArquivo.Fields("IM_ARQUIVO").Value = xmlConteudoBytes
                            rsArquivo.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                            rsArquivo.Update()
                            rsArquivo.Close()
                            rsArquivo = Nothing

                        Catch ex As Exception
                            ' Only a message is shown. Cd_Lancamento stays set and the note
                            ' continues with its items, without the stored XML.
                            MsgBox($"PROBLEMAS AO SALVAR XML NA BIBLIOTECA DE ARQUIVOS!{vbNewLine}Chave NF-e: {Nr_Chave}", MsgBoxStyle.Critical, My.Application.Info.Title)
                        End Try
                    End If
                    'FIM GRavar xml Documentos

                    'Itens da Nota
                    Dim oDs_ItensXML As New ADODB.Recordset
                    ' As with the header, the items recordset is aliased, so oDs_ItensXML.MoveNext
                    ' moves the row that Rs_ItensXML.Fields reads.
                    oDs_ItensXML = Rs_ItensXML 'Novo
                    ' Items are matched by key and current user and ordered by CD_ID, and that
                    ' order fixes the CD_ITEM numbering below.
                    Sql = "SELECT * FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "' AND CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ID"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_ItensXML, Sql)
                    Sql = String.Empty

                    If Rs_ItensXML.RecordCount > 0 Then
                        While Not oDs_ItensXML.EOF
                            ' The CME is reset from the form at the start of every item, so a grid
                            ' or XML override for one item does not carry over to the next.
                            Cd_CME = txt_CME.Text
                            Ds_CME = lbl_CME.Text

                            ' From an outside supplier, a numeric CD_MATERIAL_VINCULADO is used
                            ' directly; otherwise the supplier code is mapped through
                            ' TBL_MATERIAIS_FORNECEDOR. For the branch's own note,
                            ' utilizarCodigoInternoImportacaoXML chooses between that same mapping
                            ' and direct use of CD_MATERIAL_VINCULADO, then CD_MATERIAL, then -1.
                            ' Example: own-branch note, flag on, empty link and CD_MATERIAL '884'
                            ' give Cd_Produto '884'.
                            If Lanc_Fornecedor <> Lanc_Filial Then
                                If IsNumeric(Rs_ItensXML.Fields("CD_MATERIAL_VINCULADO").Value) Then
                                    Cd_Produto = Rs_ItensXML.Fields("CD_MATERIAL_VINCULADO").Value
                                Else
                                    'BUSCA CODIGO DO PRODUTO POR FORNECEDOR USANDO CÓDIGO INTERNO NA TABELA TBL_MATERIAL_FORNECEDOR
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Produto no Sistema: " & oDs_ItensXML.Fields("CD_MATERIAL").Value & " NFe: " & Rs_CabecalhoXML.Fields("NR_DOCUMENTO").Value
                                    Application.DoEvents()
                                    Cd_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL_FORNECEDOR = '" & Replace(Convert.ToString(oDs_ItensXML.Fields("CD_MATERIAL").Value), "'", "''") & "' AND CD_FORNECEDOR = " & Lanc_Fornecedor, "", "")
                                End If
                            Else
                                If utilizarCodigoInternoImportacaoXML = False Then
                                    'MANTER INTEGRAÇÃO COM PE NÃO UTILIZAR CODIGO INTERNO ALTERADO(MATERIAL FORNECEDOR)
                                    'BUSCA CODIGO DO PRODUTO POR FORNECEDOR USANDO CÓDIGO INTERNO NA TABELA TBL_MATERIAL_FORNECEDOR
                                    Cd_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL_FORNECEDOR = '" & Replace(Convert.ToString(oDs_ItensXML.Fields("CD_MATERIAL").Value), "'", "''") & "' AND CD_FORNECEDOR = " & Lanc_Fornecedor, "", "")
                                Else
                                    If IsNumeric(Rs_ItensXML.Fields("CD_MATERIAL_VINCULADO").Value) Then
                                        Cd_Produto = Rs_ItensXML.Fields("CD_MATERIAL_VINCULADO").Value
                                    Else
                                        If IsNumeric(Rs_ItensXML.Fields("CD_MATERIAL").Value) Then
                                            Cd_Produto = Rs_ItensXML.Fields("CD_MATERIAL").Value
                                        Else
                                            ' Cd_Produto is a String, so -1 becomes "-1" and goes
                                            ' through the same TBL_MATERIAIS existence check as
                                            ' any other code.
                                            Cd_Produto = -1
                                        End If
                                    End If
                                End If
                            End If

                            'VERIFICA SE EXISTE PRODUTO CADASTRADO
                            frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto " & oDs_ItensXML.Fields("CD_MATERIAL").Value & " existe."
                            Application.DoEvents()
                            ' A product missing from TBL_MATERIAIS is reported and skipped: no row
                            ' is inserted, no stock or tax procedure runs, and Contador_Itens
                            ' keeps its value. Example: items A, B and C with B missing become
                            ' CD_ITEM 1 and 2.
                            If Busca_Count("TBL_MATERIAIS", $"CD_MATERIAL = {Cd_Produto}") <= 0 Then
                                MsgBox("Produto [" & oDs_ItensXML.Fields("CD_MATERIAL").Value & "] não foi Localizado no Sistema!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Cd_Produto = ""
                                Ds_Produto = ""
                            Else
                                'Verfica Grade Tributaria Entrada
                                Rs_GradeTributaria = Get_Grade_Tributaria(Me, "", Lanc_Fornecedor, Cd_Produto, Ds_UF_Entidade, True, 0, 0)
                                If Rs_GradeTributaria.Tables.Count > 0 Then
                                    If Rs_GradeTributaria.Tables(0).Rows.Count > 0 Then
                                        If IsNumeric(Rs_GradeTributaria.Tables(0).Rows(0).Item("CD_CME_ENTRADA").ToString) Then
                                            Cd_CME = Rs_GradeTributaria.Tables(0).Rows(0).Item("CD_CME_ENTRADA").ToString
                                            Ds_CME = Rs_GradeTributaria.Tables(0).Rows(0).Item("DS_CME_ENTRADA").ToString
                                        End If
                                    End If
                                End If

                                'CC-E CONSIDERA SE TIVER PREENCHIMENTO NO XML ***SEGUNDA PRIORIDADE*** SOBRESCREVE A CME OBTIDA VIA PARAMETRIZAÇÃO AUTOMÁTICA
                                If (IsNumeric(Rs_ItensXML.Fields("CD_CME").Value) AndAlso (Rs_ItensXML.Fields("CD_CME").Value) > 0) Then
                                    ' Last step of the CME priority: a positive staged CD_CME
                                    ' beats both the grid and the form. Example: form 10, grid 25
                                    ' and XML 31 give 31, while an XML value of 0 or empty keeps
                                    ' 25.
                                    Cd_CME = Rs_ItensXML.Fields("CD_CME").Value
                                    Ds_CME = Rs_ItensXML.Fields("DS_CME").Value
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Produto."
                                Application.DoEvents()
                                ' Importing a product reactivates it with X_ATIVO = 1 before its
                                ' description is read and the item row is written.
                                CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET X_ATIVO = 1 WHERE CD_MATERIAL = " & Cd_Produto)

                                Call GravarMD5($"CD_MATERIAL = {Cd_Produto}", "TBL_MATERIAIS", "")

                                'Pega Descrição do Produto
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Descrição do Produto."
                                Application.DoEvents()
                                ' The description written to the item comes from TBL_MATERIAIS,
                                ' not from the XML, so it matches the internal product resolved
                                ' above.
                                Ds_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & Cd_Produto, "", "")

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Produto: " & Cd_Produto
                                Application.DoEvents()

                                ' Ds_CME goes into a SQL literal, so its single quotes are doubled
                                ' here. In the insert, the product description is handled
                                ' differently: its single quotes are removed.
                                Ds_CME = Replace(Ds_CME, "'", "''")

                                ' The item row is an INSERT … SELECT from the staged item by
                                ' CD_ID; note, item number, product, CME and description come from
                                ' this method. The two ? placeholders are filled in order: the lot
                                ' from txt_Lote (DBNull when not numeric), then the salesperson
                                ' from txtVendedor or the branch entity in lancamento.
                                ' AL_IMPOSTO_SELETIVO is fixed at 0 and AL_MARGEM_SUBST comes from
                                ' NR_MARGEM_SITUACAO_TRIBUTARIA. The single IBS/CBS base fills all
                                ' three base columns.
                                Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO,        CD_ITEM,         CD_MATERIAL,         CD_LOTE,                                                            CD_ALMOXARIFADO,                                                                    CD_CME,           DS_CME,          CD_VENDEDOR,         CD_USUARIO,             CD_USUARIOAT,            DS_MATERIAL,                           DS_UNIDADE, DS_CFOP , DS_SITTRIBUTARIA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_ICMS_SUBST, AL_MARGEM_SUBST,               AL_IPI, AL_PIS, VL_PIS, VL_BASE_PIS, AL_COFINS, VL_COFINS, VL_BASE_COFINS, PR_REDUCAO, PR_REDUCAO_ST, PR_DESCONTO, VL_DESCONTO_ITEM, DS_INFO_ADICIONAL_NFE, DT_CADASTRO, DT_ATUALIZACAO, VL_ICMS, VL_ICMS_SUBST, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS    , VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" & "SELECT                                   " & Cd_Lancamento & ", " & Contador_Itens & ", " & Cd_Produto & ", ?, " & IIf(IsNumeric(txt_Almoxarifado.Text), txt_Almoxarifado.Text, "NULL") & ", " & Cd_CME & ", '" & Ds_CME & "', ?, " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & Replace(Ds_Produto, "'", "") & "', DS_UNIDADE, DS_CFOP , DS_SITTRIBUTARIA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, AL_IPI, AL_PIS, VL_PIS, VL_BASE_PIS, AL_COFINS, VL_COFINS, VL_BASE_COFINS, PR_REDUCAO, PR_REDUCAO_ST, PR_DESCONTO, VL_DESCONTO,      DS_OBS_PRODUTO,        GETDATE(),   GETDATE(),      VL_ICMS, VL_ICMS_SUBST, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, 0                  , AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_IBS_CBS, VL_BASE_IBS_CBS     , VL_BASE_IBS_CBS      , VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE CD_ID = " & oDs_ItensXML.Fields("CD_ID").Value, If(IsNumeric(txt_Lote.Text), CObj(CLng(txt_Lote.Text)), DBNull.Value), CLng(If(IsNumeric(txtVendedor.Text), txtVendedor.Text, lancamento)))

                                ' MAX(CD_ID) for this note is taken as the item row just written,
                                ' since this loop writes the note's items one at a time; that id
                                ' is what the stock procedure receives.
                                Dim totalImporatdo As Integer = retornarValorConsulta(Of Integer)($"SELECT MAX(CD_ID) FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = {Cd_Lancamento}", 0, False)

                                ' Stock is updated per item through PROCEDURE_CALCULA_ESTOQUE,
                                ' passing the company, the fixed code 41, the note, the item row
                                ' id, the emission date as yyMMdd text (two-digit year, month and
                                ' day with no separators), the branch and the product.
                                CnBanco.Execute($"PROCEDURE_CALCULA_ESTOQUE {cd_Empresa}, 41,{Cd_Lancamento}, {totalImporatdo},'{Format(Rs_CabecalhoXML.Fields("DT_EMISSAO").Value, "yyMMdd")}', {cdFilial}, {Cd_Produto}")
                                'fim Grava Kardex

                                'Calcula Impostos
                                frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                                Application.DoEvents()
                                ' Taxes are calculated for this one item by note, item number, CME
                                ' and product, before the note-level totals. The item's GravarMD5
                                ' follows so it covers the recalculated values, and only then does
                                ' the item counter advance.
                                CnBanco.Execute("SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO " & Cd_Lancamento & "," & Contador_Itens & "," & Cd_CME & "," & Cd_Produto)
                                Call GravarMD5($"CD_LANCAMENTO = {Cd_Lancamento} AND CD_ITEM = {Contador_Itens}", "TBL_NOTAS_FATURAMENTO_ITENS", "")
                                Contador_Itens = Contador_Itens + 1
                                Cd_Produto = ""
                            End If
                            oDs_ItensXML.MoveNext()
                        End While
                    End If
                    'fim gravar itens

                    oDs_ItensXML.Close()
                    ' oDs_ItensXML and Rs_ItensXML are the same object, so the State test after
                    ' Sair finds this recordset already closed and skips it.
                    oDs_ItensXML = Nothing

                    'Calcula Totais
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                    ' SP_TOTAL_NOTAS_FATURAMENTO runs once every item and its taxes exist.
                    ' Freight, insurance, other charges and discount are then written straight to
                    ' the header from the staged values.
                    Application.DoEvents()
                    ' Trecho de Totais Nota Fiscal
                    CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & Cd_Lancamento)

                    'atualiza lancamento
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Outros Valores NF-e : " & Rs_CabecalhoXML.Fields("NR_DOCUMENTO").Value
                    Application.DoEvents()
                    ' CDbl followed by Replace turns a locale-formatted number into SQL decimal
                    ' syntax. Example: a freight of 12.5 formats as "12,5" under a comma-decimal
                    ' culture and is sent as 12.5.
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = " & Replace(CDbl(Rs_CabecalhoXML.Fields("VL_FRETENF").Value), ",", ".") & ", VL_SEGURO = " & Replace(CDbl(Rs_CabecalhoXML.Fields("VL_SEGURO").Value), ",", ".") & ", VL_OUTRAS = " & Replace(CDbl(Rs_CabecalhoXML.Fields("VL_OUTRAS").Value), ",", ".") & " WHERE CD_LANCAMENTO = " & Cd_Lancamento)

                    ' The discount is written only when positive, so a zero staged discount leaves
                    ' the header's existing value in place.
                    If CDbl(Rs_CabecalhoXML.Fields("VL_DESCONTO").Value) > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Descontos"
                        Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = " & Replace(CDbl(Rs_CabecalhoXML.Fields("VL_DESCONTO").Value), ",", ".") & " WHERE CD_LANCAMENTO = " & Cd_Lancamento)
                    End If

                    Call GravarMD5($"CD_LANCAMENTO = {Cd_Lancamento}", "TBL_NOTAS_FATURAMENTO", "")
                    'valores do financeiro nota pode ser ignorado

                    'se o forma de pagamento não permite parcelanento sem intervalo, consultar se funcionario deseja assim mesmo importar
                    Dim oDs_ParcelasXML As New ADODB.Recordset
                    ' imprtarFinanceiro starts True when the payment method has day intervals;
                    ' otherwise the user is asked before the staged installments are imported.
                    Dim imprtarFinanceiro As Boolean = False
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Intervalos Fr. Pagamento."
                    Application.DoEvents()
                    'existe lancamentos no financeiro de acordo com a forma de pagamento mas não tem parcelas no xml
                    If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text) > 0 Then
                        imprtarFinanceiro = True
                    End If

                    oDs_ParcelasXML = Rs_ParcelasXML
                    ' Unlike headers and items, installments are filtered by key alone; the CD_ID
                    ' order sets the NR_PARCELA order below.
                    Sql = "SELECT * FROM DBO.TMP_NFE_IMPORTAR_PARCELAS WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "' ORDER BY CD_ID"
                    'SELECIONA PARCELAS FORMAS DE PAGAMENTO DO CLIENTE XML NF-e
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_ParcelasXML, Sql)
                    Sql = String.Empty

                    ' With no staged installments, no question is asked and no payment row is
                    ' written. If receivables are requested, their installments then come from the
                    ' payment method's intervals further down.
                    If oDs_ParcelasXML.RecordCount > 0 Then

                        ' On the first key (contador = 0), a Yes to the batch question sets both
                        ' imprtarFinanceiro and _importarParcelasParaTodas, while a No falls
                        ' through to the per-note question for the same note. While
                        ' _importarParcelasParaTodas stays False, later keys get only the per-note
                        ' question.
                        If imprtarFinanceiro = False Then
                            If Not _importarParcelasParaTodas Then
                                If contador = 0 Then 'SE ESTA NO PRIMEIRO ITEM, ENTÃO PERGUNTAR AO USUÁRIO SE IMPORTA PARA TODOS AS NOTAS
                                    If MsgBox("Forma de Pagamento sem Intervalos Financeiros!" & vbNewLine & "Confirma Importar Financeiro em todas NF-e?" & vbNewLine & "Sim - Aplicará sua definição para todos os documentos selecionados!" & vbNewLine & "Não - Solicitará definição para cada documento selecionado!", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                        imprtarFinanceiro = True
                                        _importarParcelasParaTodas = True
                                    End If
                                End If
                            End If


                            If Not _importarParcelasParaTodas Then
                                If MsgBox("Forma de Pagamento sem Intervalos Financeiros!" & vbNewLine & "Confirma Importar Financeiro da NF-e?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    imprtarFinanceiro = True
                                End If
                            End If
                        End If


                        If imprtarFinanceiro = True Then
                            'Grava parcelas Financeiro de Faturamento Nota Fiscal - Atualizará Saldo Cliente Quando virar a data futura do financeiro - SP_Gera_Faturamento_Nota_Faturamento Enviado Diariamente
                            'INCLUIR O FORMA DE PAGAMENTO INDEPENDENTE SE TEM PARCELAMENTO VIA XML, PARCELAS O PRIMEIRO INSERT 
                            Contador_Parcelas = 1
                            Dim codigoLancamentoFormaPagamento As Long
                            Dim stmtSql As New StringBuilder

                            ' One payment row is written per note, holding the sum of all staged
                            ' installments for the key, with NR_TIPO_PAGAMENTO 1 and
                            ' VL_VALOR_MOEDA 0. Its identity is read next so every installment can
                            ' reference it through CD_PAGAMENTO. Example: installments of 100, 100
                            ' and 50 give one payment row of 250.
                            stmtSql.AppendLine("INSERT INTO TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO(        CD_CARTEIRA,CD_FORMA_PAGAMENTO, CD_LANCAMENTO,      CD_USUARIO,    CD_USUARIOAT,       VL_VALOR,VL_VALOR_MOEDA,DT_ATUALIZACAO, DT_CADASTRO,NR_TIPO_PAGAMENTO)")
                            stmtSql.AppendLine($"                                       SELECT  {txt_Carteira.Text},{txt_FrPagto.Text},    {Cd_Lancamento},{Codigo_Usuario},{Codigo_Usuario},SUM(VL_PARCELA),          0.00,     GETDATE(),   GETDATE(),                1 FROM DBO.TMP_NFE_IMPORTAR_PARCELAS WHERE NR_CHAVE_NFE = '{Replace(Convert.ToString(oDs_ParcelasXML.Fields("NR_CHAVE_NFE").Value), "'", "''")}'")

                            CnBanco.Execute(stmtSql.ToString)

                            codigoLancamentoFormaPagamento = Busca_Identity("TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO")

                            While Not oDs_ParcelasXML.EOF
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Parcelas NF-e : " & Rs_CabecalhoXML.Fields("NR_DOCUMENTO").Value
                                Application.DoEvents()
                                'TABELA DE PARCELAS A PAGAR
                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_PARCELAS (CD_PAGAMENTO                                           ,CD_LANCAMENTO,    NR_PARCELA,         CD_USUARIO,            CD_USUARIOAT,       DT_VENCIMENTO, VL_PARCELA, DT_CADASTRO, DT_ATUALIZACAO)" & $"SELECT                                         {codigoLancamentoFormaPagamento}," & Cd_Lancamento & ", " & Contador_Parcelas & ", " & Codigo_Usuario & "," & Codigo_Usuario & ", DT_VENCIMENTO, VL_PARCELA, GETDATE(),   GETDATE() FROM DBO.TMP_NFE_IMPORTAR_PARCELAS WHERE CD_ID = " & oDs_ParcelasXML.Fields("CD_ID").Value)
                                Contador_Parcelas = Contador_Parcelas + 1
                                oDs_ParcelasXML.MoveNext()
                            End While
                        End If


                    End If

                    oDs_ParcelasXML.Close()
                    oDs_ParcelasXML = Nothing

                    ' The cost-centre breakdown runs only when its panel is visible and a numeric
                    ' centre is entered; a non-numeric management account or work field is passed
                    ' as 0.
                    If pnl_CentrodeCusto.Visible = True Then
                        If IsNumeric(txt_Centro_Custo.Text) Then
                            Call Gera_Desdobramento_Custos_Automatico(0, Cd_Lancamento, If(IsNumeric(txt_Conta_Gerencial.Text), txt_Conta_Gerencial.Text, 0), If(IsNumeric(txt_Centro_Custo.Text), txt_Centro_Custo.Text, 0), If(IsNumeric(txtObra.Text), txtObra.Text, 0))
                        End If
                    End If
                End If

                'GERAR CONTAS A RECEBER AUTOMÁTICAS PARA FORMAS DE PAGAMENTO COM CRÉDITO
                If Cd_Lancamento > 0 And cmb_GerarFinanceiro.Text = "Sim" Then

                    ' Becomes False only when a receivable title already references this note,
                    ' which stops every receivable step below from running a second time.
                    Dim Gerar_Parcelas_Titulos As Boolean = True

                    'CONFIGURA O PARAMETRO DA FORMA DE PAGAMENTO NA EMPRESA COMO TRUE PARA GERAÇÃO DO CREDITO
                    Dim GerarCreditoEntidade_FormaPagamento As Boolean = False

                    ' The text returned by Busca_Campo_Tabela is converted to Boolean on
                    ' assignment. It selects the TEF path, where the title goes to CD_ENTIDADE_TEF
                    ' and values are reduced by PR_ADMINISTRADORA_TEF.
                    GerarCreditoEntidade_FormaPagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

                    Dim vl_Total As String = String.Empty
                    Dim vl_Ipi As String = String.Empty
                    Dim vl_ST As String = String.Empty
                    Dim vl_Frete_Nota As String = String.Empty
                    Dim dt_Emissao As String = ""
                    Dim rs_Nota As New ADODB.Recordset

                    With rs_Nota
                        If .State = 1 Then
                            .Close()
                        End If
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' Totals are read after SP_TOTAL_NOTAS_FATURAMENTO and the header updates, so
                    ' the receivable uses the final note values. With no row, every value becomes
                    ' 0 and the date stays empty.
                    Sql = "SELECT VL_TOTAL, VL_IPI, VL_ICMS_SUBST, VL_FRETE, DT_EMISSAO FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cd_Lancamento

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Nota, Sql)
                    Sql = String.Empty
                    If rs_Nota.RecordCount > 0 Then
                        vl_Total = rs_Nota.Fields("VL_TOTAL").Value
                        vl_Ipi = rs_Nota.Fields("VL_IPI").Value
                        vl_ST = rs_Nota.Fields("VL_ICMS_SUBST").Value
                        vl_Frete_Nota = rs_Nota.Fields("VL_FRETE").Value
                        ' Kept as dd/MM/yyyy text; it later becomes DataBaseVencimento, the base
                        ' date for calculating due dates.
                        dt_Emissao = Format(CDate(rs_Nota.Fields("DT_EMISSAO").Value), "dd/MM/yyyy")
                    Else
                        vl_Total = 0
                        vl_Ipi = 0
                        vl_ST = 0
                        vl_Frete_Nota = 0
                        dt_Emissao = ""
                    End If
                    rs_Nota = Nothing

                    'Titulos a Receber
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Titulos a Receber."
                    Application.DoEvents()
                    Dim rs_TitulosReceber As New ADODB.Recordset

                    Sql = String.Empty

                    With rs_TitulosReceber
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_NOTA_FATURAMENTO  = " & Cd_Lancamento
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_TitulosReceber, Sql)
                    Sql = String.Empty

                    ' An existing title for this note leaves Gerar_Parcelas_Titulos False, so no
                    ' header, adjustment or installment is written for the receivable.
                    If rs_TitulosReceber.RecordCount > 0 Then
                        'Já Importado Finaceiro Título a Receber!! Não Importar Novamente
                        Gerar_Parcelas_Titulos = False

                    Else 'SE NÃO TEM LANÇAMENTO DO FINANCEIRO SOBRE ESTA NOTA FISCAL VERIFICA SE VAI IMPORTAR O FINANCEIRO
                        If GerarCreditoEntidade_FormaPagamento = False Then
                            'Não Possui Cartão Fidelidade Importação Normal
                            'Libera Gerar Cabeçalho para Títulos a Receber normalmente
                            'Gerando Cabeçalho Títulos a Receber
                            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Receber."
                            Application.DoEvents()
                            ' Normal path: the title header is copied from the view row for this
                            ' note with CD_ORIGEM_DADOS 14, DT_LANCAMENTO equal to the emission
                            ' date and X_MOVIMENTA_LIMITE_CREDITO 1. NR_NUMERO_NFSE is kept only
                            ' when X_EXIBIR_NUMERO_NFSE is 1.
                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_HISTORICO,               CD_CONVENIO,            CD_FUNCIONARIO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_FATURAMENTO, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, CD_MOEDA, NR_NUMERO_NFSE,                                                        DS_ESPECIE,    X_MOVIMENTA_LIMITE_CREDITO) " & "SELECT " & vbTab & "    " & vbTab & vbTab & "       " & vbTab & vbTab & "             CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_HISTORICO_CR_AUTOMATICO, CD_CONVENIO_LANCAMENTO, CD_FUNCIONARIO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO,       14,              CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL,  CD_MOEDA, CASE WHEN X_EXIBIR_NUMERO_NFSE = 1 THEN NR_NUMERO_NFSE ELSE NULL END,  DS_ESPECIE,       1 FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cd_Lancamento)
                        Else
                            'Possui Forma de Pagamento Cartão Fidelidade Importação Total Nota com Desconto IR IPI ICMS Frete PIS COFINS
                            Dim ADMfrmPagtoTEF As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE_TEF", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
                            Dim PrctFrmPagtoTEF As String = ""
                            Dim vlrTotalTEF As String = ""

                            ' Without a numeric CD_ENTIDADE_TEF, no title header is inserted on
                            ' this path; the lookup below then finds no title and
                            ' Lanc_TituloReceber stays 0.
                            If IsNumeric(ADMfrmPagtoTEF) Then

                                'Pesquisando Informações do Cartão Fidelidade
                                '----------------------------------------------------------------------------------
                                PrctFrmPagtoTEF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_ADMINISTRADORA_TEF", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
                                If Not IsNumeric(PrctFrmPagtoTEF) Then
                                    PrctFrmPagtoTEF = "0"
                                End If

                                vlrTotalTEF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_TOTAL", "SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO", "", "", "")

                                ' The TEF title value is the total minus the administrator
                                ' percentage. Example: 1000.00 at 2.5 gives 1000 - 2.5 × 1000 /
                                ' 100 = 975.00. A non-numeric percentage was set to 0 above, which
                                ' leaves the total unchanged.
                                vlrTotalTEF = CStr(CDbl(vlrTotalTEF) - CDbl(PrctFrmPagtoTEF) * CDbl(vlrTotalTEF) / 100)


                                'Gerando Cabeçalho Títulos a Receber
                                CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL,     CD_CLIENTE,          CD_HISTORICO,               CD_CONVENIO,            CD_FUNCIONARIO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_FATURAMENTO, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO,    VL_TITULO,                             CD_MOEDA, NR_NUMERO_NFSE,                                                        DS_ESPECIE,    X_MOVIMENTA_LIMITE_CREDITO) " & "SELECT " & vbTab & "    " & vbTab & vbTab & "       " & vbTab & vbTab & "             CD_EMPRESA, CD_FILIAL, " & ADMfrmPagtoTEF & ", CD_HISTORICO_CR_AUTOMATICO, CD_CONVENIO_LANCAMENTO, CD_FUNCIONARIO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO,       14,              CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, DS_OBS, NR_DOCUMENTO," & Replace(vlrTotalTEF, ",", ".") & ",  CD_MOEDA, CASE WHEN X_EXIBIR_NUMERO_NFSE = 1 THEN NR_NUMERO_NFSE ELSE NULL END,  DS_ESPECIE,       1 FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cd_Lancamento)

                            End If

                        End If
                    End If

                    rs_TitulosReceber.Close()
                    rs_TitulosReceber = Nothing

                    'Importação permitida por Ticket: CF - 32824
                    If Gerar_Parcelas_Titulos Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
                        Application.DoEvents()
                        Dim rs_Cabecalho As New ADODB.Recordset

                        Dim Lanc_TituloReceber As Integer = 0
                        Dim Cd_Cliente_Nota As Integer = 0
                        Dim Lanc_Convenio As String = String.Empty

                        With rs_Cabecalho
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        ' The title for this note is found by CD_NOTA_FATURAMENTO; its client
                        ' drives the entity retention flag and its client and convention feed the
                        ' due-date options.
                        Sql = "SELECT CD_LANCAMENTO, CD_CLIENTE, CD_CONVENIO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " & " WHERE CD_NOTA_FATURAMENTO  = " & Cd_Lancamento
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Cabecalho, Sql)
                        Sql = String.Empty

                        If rs_Cabecalho.RecordCount = 0 Then
                            Lanc_TituloReceber = 0
                            Cd_Cliente_Nota = 0
                        Else
                            Lanc_TituloReceber = rs_Cabecalho.Fields("CD_LANCAMENTO").Value
                            Cd_Cliente_Nota = rs_Cabecalho.Fields("CD_CLIENTE").Value

                            ' CD_CONVENIO may be null. Lanc_Convenio then stays empty and is later
                            ' passed to Funcoes.ToLong with 0 as its second argument.
                            If Not IsDBNull(rs_Cabecalho.Fields("CD_CONVENIO").Value) Then
                                Lanc_Convenio = rs_Cabecalho.Fields("CD_CONVENIO").Value
                            End If
                        End If

                        rs_Cabecalho.Close()
                        rs_Cabecalho = Nothing

                        'Pesquisa Valor Desconto IR - Retenção de Impostos
                        Dim Dsct_Rt_IR_Parc As Boolean = False 'Desconto Retenção IR Parcelas
                        Dim Dsct_Rt_IR_Sm_PisCOfins_Parc As Boolean = False 'Desconto Retenção IR sem PIS /COFINS Parcela
                        Dim Vl_SmAcr_Financeiro As String = "" 'Vl. Somar ao Financeiro
                        Dim Pr_SmAcr_Financeiro As String = "" 'Pr. Somar no Financeiro
                        Dim Sm_IPI As Boolean = False 'Somar IPI na 1ª Parcela
                        Dim Sm_ICMSST As Boolean = False 'Somar ICMS ST na 1ª Parcela
                        Dim Dsct_Rt_Total_NF As Boolean = False 'Desconta Retenção no Total da NF
                        Dim Sm_Frete As Boolean = False 'Somar Frete na 1ª Parcela
                        Dim Dsct_Rt_Primeira_Parc As Boolean = False 'Descontar Retenções na 1ª Parcela
                        Dim Gerar_Dif_Primeira_Parc As Boolean = False 'Gerar Diferença na 1ª Parcela

                        Dim Vl_FatorDifAjusteParcela_Importacao As String = ""

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Entidade."
                        Application.DoEvents()
                        ' When this client flag is True, neither the title reductions nor the
                        ' vl_Total reductions for retentions run below; only the first-installment
                        ' retention step does not depend on it.
                        Dsct_Rt_Total_NF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DESCONTA_RETENCAO_TOTAL_NF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cd_Cliente_Nota, "", "")

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Forma de Pagamento."
                        Application.DoEvents()
                        Dim rs_FormaPagamento As New ADODB.Recordset

                        With rs_FormaPagamento
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        ' All payment-method settings come from one query. When the method has no
                        ' row, every flag stays False and the surcharge strings stay empty; later
                        ' they become 0.
                        Sql = " SELECT X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS, X_DESCONTA_RETENCAO_PARCELAS, VL_ADICIONAL_PARCELAS, PR_ADICIONAL_PARCELAS, X_IPI_PRIMEIRA_PARCELA, X_GERAR_DIFERENCA_PRIMEIRA_PARCELA, " & " X_ICMSST_PRIMEIRA_PARCELA, X_DESCONTA_RETENCAO_PARCELAS, X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS, X_FRETE_PRIMEIRA_PARCELA, X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA " & " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" & " WHERE (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_FormaPagamento, Sql)
                        Sql = String.Empty

                        If rs_FormaPagamento.RecordCount > 0 Then
                            'Carrega Valores Configurações de Faturamento - Forma de Pagamento - Controle de Retenções de Impostos
                            Dsct_Rt_IR_Parc = rs_FormaPagamento.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value
                            Dsct_Rt_IR_Sm_PisCOfins_Parc = rs_FormaPagamento.Fields("X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS").Value
                            Vl_SmAcr_Financeiro = rs_FormaPagamento.Fields("VL_ADICIONAL_PARCELAS").Value
                            Pr_SmAcr_Financeiro = rs_FormaPagamento.Fields("PR_ADICIONAL_PARCELAS").Value

                            'Carrega Valores Configurações de Faturamento - Forma de Pagamento - Demais Servicos Eq Basicos
                            Sm_IPI = rs_FormaPagamento.Fields("X_IPI_PRIMEIRA_PARCELA").Value
                            Sm_ICMSST = rs_FormaPagamento.Fields("X_ICMSST_PRIMEIRA_PARCELA").Value

                            Dsct_Rt_IR_Parc = rs_FormaPagamento.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value
                            Dsct_Rt_IR_Sm_PisCOfins_Parc = rs_FormaPagamento.Fields("X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS").Value

                            Sm_Frete = rs_FormaPagamento.Fields("X_FRETE_PRIMEIRA_PARCELA").Value
                            Dsct_Rt_Primeira_Parc = rs_FormaPagamento.Fields("X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA").Value

                            Gerar_Dif_Primeira_Parc = rs_FormaPagamento.Fields("X_GERAR_DIFERENCA_PRIMEIRA_PARCELA").Value

                        End If

                        rs_FormaPagamento.Close()
                        rs_FormaPagamento = Nothing

                        Dim rs_RetencoesImpostos As New ADODB.Recordset

                        Dim Vl_Retido_Produto_Nota_Faturamento As String = String.Empty
                        Dim Vl_ISS_Retidos_Produtos As String = String.Empty

                        With rs_RetencoesImpostos
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        ' Both retention sums come from the note header, and ISNULL around SUM
                        ' turns null values into 0, so later CDbl calls get numbers.
                        Sql = "SELECT ISNULL(SUM(VL_IMPOSTO_RETIDO_SERVICOS),0) AS VL_RETENCOES, ISNULL(SUM(VL_IMPOSTO_RETIDO_PRODUTOS),0) AS VL_RETENCOES_PRODUTOS FROM DBO.TBL_NOTAS_FATURAMENTO " & " WHERE CD_LANCAMENTO  = " & Cd_Lancamento
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_RetencoesImpostos, Sql)
                        Sql = String.Empty

                        If rs_RetencoesImpostos.RecordCount = 0 Then
                            Vl_Retido_Produto_Nota_Faturamento = 0
                            Vl_ISS_Retidos_Produtos = 0
                        Else
                            Vl_Retido_Produto_Nota_Faturamento = rs_RetencoesImpostos.Fields("VL_RETENCOES").Value
                            Vl_ISS_Retidos_Produtos = rs_RetencoesImpostos.Fields("VL_RETENCOES_PRODUTOS").Value
                        End If

                        rs_RetencoesImpostos.Close()
                        rs_RetencoesImpostos = Nothing
                        '-----------------------------------------------------------------------------------------

                        If Not Dsct_Rt_Total_NF And Dsct_Rt_IR_Parc Then


                            ' Retention discounted in installments: the services retention total
                            ' is subtracted from the title value and kept in
                            ' Vl_FatorDifAjusteParcela_Importacao for the split. Example: a
                            ' 1000.00 title with 15.00 retained becomes 985.00.
                            Vl_FatorDifAjusteParcela_Importacao = Vl_Retido_Produto_Nota_Faturamento
                            'Atualiza Valor Total do Titulo
                            'Código para aplicar o ajuste somente no Lançamento Movimento Geral Não Financeiro!
                            frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto."
                            Application.DoEvents()
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET VL_TITULO = VL_TITULO - " & Replace(CDbl(Vl_FatorDifAjusteParcela_Importacao), ",", ".") & " WHERE CD_LANCAMENTO = " & Lanc_TituloReceber)

                        End If

                        'Atualiza - Descontar retenção de imposto retido PIS e COFINS - prg. do flu.fat.FCL
                        'em Cálculos e Rateios de Parcelas de Documentos
                        If Not Dsct_Rt_Total_NF And Not Dsct_Rt_IR_Parc Then
                            ' PIS/COFINS discounted in installments: a positive products retention
                            ' total is subtracted. Otherwise the note's VL_PIS plus VL_COFINS sums
                            ' are subtracted, each treated as 0 when not numeric. Example: PIS
                            ' 6.50 and COFINS 30.00 reduce 1000.00 to 963.50.
                            If Dsct_Rt_IR_Sm_PisCOfins_Parc = True Then

                                'Retenção se estiver marcado para descontar do financeiro o PIS/COFINS
                                If CDbl(Vl_ISS_Retidos_Produtos) > 0 Then

                                    'Atualiza Valor Total do Titulo
                                    'Código para aplicar o ajuste somente no Lançamento Movimento Geral Não Financeiro!
                                    frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto - PIS/COFINS."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET VL_TITULO = VL_TITULO - " & Replace(CDbl(Vl_ISS_Retidos_Produtos), ",", ".") & " WHERE CD_LANCAMENTO = " & Lanc_TituloReceber)

                                Else

                                    'Atualiza Valor Total do Titulo
                                    'Pesquisa Somatório do PIS - Retenção
                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Pis Retido."
                                    Application.DoEvents()
                                    Dim Vl_PIS_Ret As String = Sum_Campo_Tabela("VL_PIS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cd_Lancamento)
                                    If Not IsNumeric(Vl_PIS_Ret) Then
                                        Vl_PIS_Ret = "0"
                                    End If

                                    'Pesquisa Somatório do COFINS - Retenção
                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Cofins Retido."
                                    Application.DoEvents()
                                    Dim Vl_COFINS_Ret As String = Sum_Campo_Tabela("VL_COFINS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cd_Lancamento)
                                    If Not IsNumeric(Vl_COFINS_Ret) Then
                                        Vl_COFINS_Ret = "0"
                                    End If

                                    'Atualiza Valor Total do Titulo
                                    'Código para aplicar o ajuste somente no Lançamento Movimento Geral Não Financeiro!
                                    frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto - PIS/COFINS."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET VL_TITULO = VL_TITULO - " & Replace(CDbl(Vl_PIS_Ret) + CDbl(Vl_COFINS_Ret), ",", ".") & " WHERE CD_LANCAMENTO = " & Lanc_TituloReceber)

                                End If
                            End If
                        End If
                        '------------------------------------------------------------------

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Titulos a Receber."
                        Application.DoEvents()

                        'Gerando Parcelas Títulos a Receber
                        Dim rs_ParcelasNota As New ADODB.Recordset

                        Dim VlrTEFTotal_Parcela As String = String.Empty
                        Dim Adm_FrmPgto_TEF_Parcela As String = String.Empty

                        With rs_ParcelasNota
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        Sql = "SELECT CD_LANCAMENTO, CD_CARTEIRA, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, VL_COMISSAO_PARCELA FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS " & " WHERE CD_LANCAMENTO  = " & Cd_Lancamento
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_ParcelasNota, Sql)
                        Sql = String.Empty

                        ' When the note already has installments, such as those imported from the
                        ' XML above, they are copied one to one into the title. The form's wallet
                        ' wins when numeric; otherwise the installment's own wallet or NULL is
                        ' used.
                        If rs_ParcelasNota.RecordCount > 0 Then

                            While Not rs_ParcelasNota.EOF

                                If Not GerarCreditoEntidade_FormaPagamento Then

                                    ' The due date is formatted as yyyy-MM-dd and passed to
                                    ' CONVERT with style 102, so the date text does not depend on
                                    ' the client's regional format. Decimal commas in value and
                                    ' commission become dots.
                                    CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO,                     CD_CARTEIRA,                                                                                                                                   NR_PARCELA,                         CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO,                                                                                     VL_PARCELA,                                            VL_COMISSAO_PARCELA) VALUES                                                  (" & Lanc_TituloReceber & " , " & If(IsNumeric(txt_Carteira.Text) = False, If(IsDBNull(rs_ParcelasNota.Fields("CD_CARTEIRA").Value), "NULL", rs_ParcelasNota.Fields("CD_CARTEIRA").Value), txt_Carteira.Text) & ", " & rs_ParcelasNota.Fields("NR_PARCELA").Value & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CType(rs_ParcelasNota.Fields("DT_VENCIMENTO").Value, Date), "yyyy-MM-dd") & "', 102), " & Replace(rs_ParcelasNota.Fields("VL_PARCELA").Value, ",", ".") & "," & Replace(rs_ParcelasNota.Fields("VL_COMISSAO_PARCELA").Value, ",", ".") & ")")

                                Else

                                    ' On the TEF path each copied installment is reduced by
                                    ' PR_ADMINISTRADORA_TEF, which is reread for every row.
                                    ' Example: 300.00 at 2.5 gives 300 - 7.5 = 292.50.
                                    Adm_FrmPgto_TEF_Parcela = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_ADMINISTRADORA_TEF", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
                                    If Not IsNumeric(Adm_FrmPgto_TEF_Parcela) Then
                                        Adm_FrmPgto_TEF_Parcela = "0"
                                    End If

                                    VlrTEFTotal_Parcela = rs_ParcelasNota.Fields("VL_PARCELA").Value

                                    VlrTEFTotal_Parcela = CStr(CDbl(VlrTEFTotal_Parcela) - CDbl(Adm_FrmPgto_TEF_Parcela) * CDbl(VlrTEFTotal_Parcela) / 100)

                                    'Imoportação somente Parcelas
                                    CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO,                      CD_CARTEIRA,                                                                                                                                      NR_PARCELA,                         CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO,                                                                                     VL_PARCELA,                              VL_COMISSAO_PARCELA) VALUES                                                  (" & Lanc_TituloReceber & " , " & If(IsNumeric(txt_Carteira.Text) = False, If(IsDBNull(rs_ParcelasNota.Fields("CD_CARTEIRA").Value), "NULL", rs_ParcelasNota.Fields("CD_CARTEIRA").Value), txt_Carteira.Text) & ", " & rs_ParcelasNota.Fields("NR_PARCELA").Value & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CType(rs_ParcelasNota.Fields("DT_VENCIMENTO").Value, Date), "yyyy-MM-dd") & "', 102), " & Replace(VlrTEFTotal_Parcela, ",", ".") & "," & Replace(rs_ParcelasNota.Fields("VL_COMISSAO_PARCELA").Value, ",", ".") & ")")

                                End If

                                rs_ParcelasNota.MoveNext()

                            End While

                        Else
                            ' With no note installments and a zero total, the user is told and
                            ' GoTo ProximoItem jumps past the rest of the receivable block,
                            ' including the success message, and the loop moves on to the next
                            ' header.
                            If CDbl(vl_Total) = 0 Then
                                MsgBox("Valor Total do Lançamento Atual Igual a Zero!" & vbNewLine & "Não é Possível Gerar Parcelas Financeiras do Lançamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                GoTo ProximoItem
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Forma de Pagamento."
                            Application.DoEvents()

                            ' vl_Total is reduced here by the same rules already applied to the
                            ' title, because the installment values are split from vl_Total rather
                            ' than read back from the title.
                            If Not Dsct_Rt_Total_NF And Dsct_Rt_IR_Parc Then
                                Vl_FatorDifAjusteParcela_Importacao = Vl_Retido_Produto_Nota_Faturamento
                            End If

                            If Not IsNumeric(Vl_FatorDifAjusteParcela_Importacao) Then
                                Vl_FatorDifAjusteParcela_Importacao = "0"
                            End If

                            If CDbl(vl_Total) > 0 Then
                                vl_Total = CDbl(vl_Total) - CDbl(Vl_FatorDifAjusteParcela_Importacao)
                            End If

                            'Atualiza Valor Total do Titulo
                            'Código para aplicar o ajuste somente no Lançamento Movimento Geral Não Financeiro!
                            'Verificado a partir de qui-24-02-2022
                            'Atualiza - Descontar retenção de imposto retido PIS e COFINS - prg. do flu.fat.FCL
                            'em Cálculos e Rateios de Parcelas de Documentos
                            If Not Dsct_Rt_Total_NF And Not Dsct_Rt_IR_Parc Then

                                ' Same PIS/COFINS rule as the title adjustment above, now applied
                                ' to the amount to be split.
                                If Dsct_Rt_IR_Sm_PisCOfins_Parc = True Then

                                    'Retenção se estiver marcado para descontar do financeiro o PIS/COFINS
                                    If CDbl(Vl_ISS_Retidos_Produtos) > 0 Then

                                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Pis/Cofins Retido."
                                        Application.DoEvents()

                                        vl_Total = CDbl(vl_Total) - CDbl(Vl_ISS_Retidos_Produtos)

                                    Else
                                        'Pesquisa o Valor Pis Retenção - Flu. Fat.FCL
                                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Pis Retido."
                                        Application.DoEvents()

                                        Dim Vl_PIS_Ret As String = Sum_Campo_Tabela("VL_PIS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cd_Lancamento)
                                        If Not IsNumeric(Vl_PIS_Ret) Then
                                            Vl_PIS_Ret = "0"
                                        End If

                                        'Pesquisa o Valor COFINS Retenção - Flu. Fat.FCL
                                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Cofins Retido."
                                        Application.DoEvents()

                                        Dim Vl_COFINS_Ret As String = Sum_Campo_Tabela("VL_COFINS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cd_Lancamento)
                                        If Not IsNumeric(Vl_COFINS_Ret) Then
                                            Vl_COFINS_Ret = "0"
                                        End If

                                        vl_Total = CDbl(vl_Total) - CDbl(Vl_PIS_Ret)
                                        vl_Total = CDbl(vl_Total) - CDbl(Vl_COFINS_Ret)


                                    End If
                                End If
                            End If

                            ' Non-numeric surcharge settings become 0; only the percentage changes
                            ' the amount to be split.
                            If Not IsNumeric(Vl_SmAcr_Financeiro) Then
                                Vl_SmAcr_Financeiro = "0"
                            End If
                            If Not IsNumeric(Pr_SmAcr_Financeiro) Then
                                Pr_SmAcr_Financeiro = "0"
                            End If
                            If CDbl(Pr_SmAcr_Financeiro) > 0 Then
                                ' The percentage surcharge raises the amount before splitting.
                                ' Example: 985.00 at 2 percent gives 985 + 985 × 2 / 100 =
                                ' 1004.70.
                                vl_Total = CDbl(vl_Total) + CDbl(vl_Total) * CDbl(Pr_SmAcr_Financeiro) / 100
                            End If

                            'Trecho Gerando Intervalos do Financeiro, Calculando Demais Parcelas não gerada pelo Xml da Nota, utilizando Forma de Pagamento
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Intervalos da Forma de Pagamento."
                            Application.DoEvents()
                            Dim Rs_Intervalo As New ADODB.Recordset
                            Dim Valor_Parcela As Double
                            Dim Vl_Total_Parcela As Double
                            Dim VlDifParcela As Double
                            With Rs_Intervalo
                                .ActiveConnection = CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            End With

                            ' Each interval row becomes one installment: its CD_ITEM is the
                            ' installment number and its NR_DIAS drives the due date. With no
                            ' interval rows nothing is generated.
                            Sql = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS" & " WHERE (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Intervalo, Sql)
                            Sql = String.Empty

                            If Rs_Intervalo.RecordCount > 0 Then

                                ' With more than one interval, any IPI, ICMS ST and freight
                                ' flagged for the first installment are removed from the amount to
                                ' split and added back to installment 1 after the loop. With a
                                ' single interval they simply stay in the total.
                                If Rs_Intervalo.RecordCount > 1 Then

                                    If Sm_IPI And CDbl(vl_Ipi) > 0 Then
                                        vl_Total = CDbl(vl_Total) - CDbl(vl_Ipi)
                                    End If

                                    If Sm_ICMSST And CDbl(vl_ST) > 0 Then
                                        vl_Total = CDbl(vl_Total) - CDbl(vl_ST)
                                    End If

                                    If Sm_Frete And CDbl(vl_Frete_Nota) > 0 Then
                                        vl_Total = CDbl(vl_Total) - CDbl(vl_Frete_Nota)
                                    End If

                                End If

                                If CDbl(vl_Total) > 0 Then
                                    ' The total is divided by the interval count and truncated to
                                    ' two decimals, and the leftover goes into Vl_Total_Parcela.
                                    ' Example: 1000.00 over 3 intervals gives 333.33 each with
                                    ' 0.01 left.
                                    Valor_Parcela = Truncate((CDbl(vl_Total) / Rs_Intervalo.RecordCount), 2)
                                    Valor_Parcela = Microsoft.VisualBasic.Left(CStr(Valor_Parcela), (InStr(1, Format(Valor_Parcela, "Standard"), ",", CompareMethod.Binary) + 2))
                                    Vl_Total_Parcela = Format((CDbl(vl_Total) - (Valor_Parcela * Rs_Intervalo.RecordCount)), "0.00")
                                End If

                                ' A total of zero or less leaves Valor_Parcela at 0, so no
                                ' installment is written and the no-financial-value message is
                                ' shown instead.
                                If Valor_Parcela > 0 Then

                                    Dim gerarDiferencaParcela As Boolean = False
                                    Dim dadosConfiguracoes As New System.Data.DataSet

                                    ' X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO from the billing
                                    ' configuration is converted from text to Boolean and becomes
                                    ' ValidarPrimeiroDiaVencimentoFormaPagamento in the due-date
                                    ' options.
                                    dadosConfiguracoes = Get_Configuracoes_Faturamento()

                                    If dadosConfiguracoes.Tables.Count > 0 Then
                                        If dadosConfiguracoes.Tables(0).Rows.Count > 0 Then
                                            gerarDiferencaParcela = dadosConfiguracoes.Tables(0).Rows(0).Item("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").ToString
                                        End If
                                    End If

                                    Dim opcoesCalculoDataVencimento As Mivorio.Empresarial.Dominio.Entidades.CalculoDataVencimentoOpcoes

                                    opcoesCalculoDataVencimento = New Mivorio.Empresarial.Dominio.Entidades.CalculoDataVencimentoOpcoes With {
                                        .CodigoCliente = Cd_Cliente_Nota,
                                        .CodigoConvenio = Funcoes.ToLong(Lanc_Convenio, 0),
                                        .CodigoFormaPagamento = Funcoes.ToLong(txt_FrPagto.Text, 0),
                                        .DataBaseVencimento = dt_Emissao,
                                        .ValidarPrimeiroDiaVencimentoFormaPagamento = gerarDiferencaParcela
                                    }

                                    ' One calculator serves all intervals of this note.
                                    ' ObterProximaDataVencimento is called once per interval, in
                                    ' recordset order, with its NR_DIAS, and returns the date text
                                    ' written to both installment tables.
                                    Dim rotinasCalculoVencimento As New CalculoDataVencimento(opcoesCalculoDataVencimento)

                                    While Not Rs_Intervalo.EOF
                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                                        Application.DoEvents()

                                        Dim dataVencimentoParcela As String = rotinasCalculoVencimento.ObterProximaDataVencimento(Rs_Intervalo.Fields("Nr_Dias").Value)
                                        ' The adjustment is computed from the leftover, the
                                        ' interval's CD_ITEM and Gerar_Dif_Primeira_Parc. The note
                                        ' installment and the non-TEF title installment both use
                                        ' Valor_Parcela plus this adjustment, so the two tables
                                        ' hold the same amount.
                                        VlDifParcela = Funcoes.CalcularValorAjusteParcela(Vl_Total_Parcela,
                                                                                          Rs_Intervalo.Fields("CD_ITEM").Value,
                                                                                          Gerar_Dif_Primeira_Parc)

                                        'Gerar Proximas Parcelass
                                        CnBanco.Execute("INSERT INTO TBL_NOTAS_FATURAMENTO_PARCELAS (    CD_LANCAMENTO,           CD_USUARIO,             CD_USUARIOAT,           CD_CARTEIRA,                   NR_PARCELA,                  DT_ATUALIZACAO,                                                                                    DT_VENCIMENTO,           VL_PARCELA) VALUES                                     (" & Cd_Lancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & txt_Carteira.Text & ", " & Rs_Intervalo.Fields("CD_ITEM").Value & ", CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "',102), '" & dataVencimentoParcela & "', " & Replace((Valor_Parcela + VlDifParcela), ",", ".") & ")")


                                        ' On the TEF path the title installment is Valor_Parcela
                                        ' reduced by the administrator percentage, without the
                                        ' leftover adjustment, while the note installment keeps
                                        ' the full value. Example: 333.33 at 2.5 gives 324.99675.
                                        If GerarCreditoEntidade_FormaPagamento Then

                                            'Verifica se o valor da parcela com tefdvt possui ajuste no valor da parcela do rateio!
                                            Dim ADM_FRMPGTO_TEF As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_ADMINISTRADORA_TEF", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

                                            If Not IsNumeric(ADM_FRMPGTO_TEF) Then
                                                ADM_FRMPGTO_TEF = "0"

                                            End If

                                            Dim vlrParcelaTef As String = Valor_Parcela

                                            vlrParcelaTef = CStr(CDbl(vlrParcelaTef) - CDbl(ADM_FRMPGTO_TEF) * CDbl(vlrParcelaTef) / 100)

                                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO,                      CD_CARTEIRA,                   NR_PARCELA,                      CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO,            VL_PARCELA,                               VL_COMISSAO_PARCELA) VALUES                                                  (" & Lanc_TituloReceber & " , " & txt_Carteira.Text & ", " & Rs_Intervalo.Fields("CD_ITEM").Value & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & dataVencimentoParcela & "', " & Replace(vlrParcelaTef, ",", ".") & ", 0)")
                                        Else

                                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO,                     CD_CARTEIRA,                    NR_PARCELA,                      CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO,            VL_PARCELA,                                        VL_COMISSAO_PARCELA) VALUES                                                  (" & Lanc_TituloReceber & " , " & txt_Carteira.Text & ", " & Rs_Intervalo.Fields("CD_ITEM").Value & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & dataVencimentoParcela & "', " & Replace((Valor_Parcela + VlDifParcela), ",", ".") & ", 0)")
                                        End If

                                        Rs_Intervalo.MoveNext()

                                    End While

                                    'FIM GERAR Parcelas

                                    If Rs_Intervalo.RecordCount > 1 Then

                                        'Trecho Atualizar Primeira Parcela com Somatório do IPI Total
                                        If Sm_IPI And CDbl(vl_Ipi) > 0 Then
                                            ' Installment 1 gets the IPI total back in both the
                                            ' note and title tables, keeping them equal. Example:
                                            ' 1100.00 with IPI 100.00 over two intervals splits
                                            ' 1000.00 into 500.00 each, then installment 1 becomes
                                            ' 600.00.
                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Primeira Parcela [Somando IPI Total]."
                                            Application.DoEvents()
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_PARCELAS SET VL_PARCELA = VL_PARCELA + " & Replace(CDbl(vl_Ipi), ",", ".") & " WHERE CD_LANCAMENTO = " & Cd_Lancamento & " AND NR_PARCELA = 1")
                                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = VL_PARCELA + " & Replace(CDbl(vl_Ipi), ",", ".") & " WHERE CD_LANCAMENTO = " & Lanc_TituloReceber & " AND NR_PARCELA = 1")
                                        End If


                                        'Trecho Atualizar Primeira Parcela com Somatório do ICMS ST
                                        If Sm_ICMSST And CDbl(vl_ST) > 0 Then
                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Primeira Parcela [Somando ICMS ST Total]."
                                            Application.DoEvents()
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_PARCELAS SET VL_PARCELA = VL_PARCELA + " & Replace(CDbl(vl_ST), ",", ".") & " WHERE CD_LANCAMENTO = " & Cd_Lancamento & " AND NR_PARCELA = 1")
                                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = VL_PARCELA + " & Replace(CDbl(vl_ST), ",", ".") & " WHERE CD_LANCAMENTO = " & Lanc_TituloReceber & " AND NR_PARCELA = 1")
                                        End If

                                        If Sm_Frete And CDbl(vl_Frete_Nota) > 0 Then
                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Primeira Parcela [Somando Frete]."
                                            Application.DoEvents()
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_PARCELAS SET VL_PARCELA = VL_PARCELA + " & Replace(CDbl(vl_Frete_Nota), ",", ".") & " WHERE CD_LANCAMENTO = " & Cd_Lancamento & " AND NR_PARCELA = 1")
                                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = VL_PARCELA + " & Replace(CDbl(vl_Frete_Nota), ",", ".") & " WHERE CD_LANCAMENTO = " & Lanc_TituloReceber & " AND NR_PARCELA = 1")
                                        End If

                                        ' When retentions are set to come off the first
                                        ' installment, the services plus products retention total
                                        ' is subtracted from installment 1 in both tables.
                                        ' Example: 15.00 and 5.00 take 20.00 off it.
                                        If Dsct_Rt_Primeira_Parc And CDbl(Vl_Retido_Produto_Nota_Faturamento) + CDbl(Vl_ISS_Retidos_Produtos) > 0 Then
                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Primeira Parcela [Somando Valor Total das Retenções]."
                                            Application.DoEvents()
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_PARCELAS SET VL_PARCELA = VL_PARCELA -(" & Replace(CDbl(Vl_Retido_Produto_Nota_Faturamento) + CDbl(Vl_ISS_Retidos_Produtos), ",", ".") & ")" & " WHERE CD_LANCAMENTO = " & Cd_Lancamento & " AND NR_PARCELA = 1")
                                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = VL_PARCELA -(" & Replace(CDbl(Vl_Retido_Produto_Nota_Faturamento) + CDbl(Vl_ISS_Retidos_Produtos), ",", ".") & ")" & " WHERE CD_LANCAMENTO = " & Lanc_TituloReceber & " AND NR_PARCELA = 1")
                                        End If

                                        'FIM Atualizando a Primeira Parcela
                                        '-----------------------------------------------------------------------


                                    End If

                                Else

                                    ' Reached when the amount to split is zero or less after the
                                    ' adjustments, or so small that each share truncates to 0.00,
                                    ' such as 0.02 over three intervals.
                                    MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                End If

                                ' VB block variables declared without an initializer keep their
                                ' value between passes of the header loop, so these are reset.
                                ' Without the reset, a later note with a zero total could reuse
                                ' this note's installment value.
                                Valor_Parcela = 0
                                Vl_Total_Parcela = 0
                                VlDifParcela = 0

                            End If

                            Rs_Intervalo.Close()
                            Rs_Intervalo = Nothing
                            'FIM DO TRECHO GERA PARCELAS DO FINANCEIRO FORMA PAGAMENTO O.K!!!

                        End If

                        rs_ParcelasNota.Close()
                        rs_ParcelasNota = Nothing

                        frm_Principal.st_Status.Text = "Pronto. Titulos Gerados com Sucesso."

                    End If

                    If TodosSelecionados = False AndAlso _importarTodos = False Then
                        MsgBox("NOTAS FISCAIS IMPORTADAS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If

' Jump target for a zero-total note; it sits inside the If, just before the header loop moves to
' the next row.
ProximoItem:

                End If

                ' MoveNext through the alias also moves Rs_CabecalhoXML, whose fields the next
                ' pass reads.
                oDs_CabecalhoXML.MoveNext()

            End While

' Reached after the last staged header, or directly from the duplicate check with Cd_Lancamento 0.
Sair:

            oDs_CabecalhoXML = Nothing

            ' Totals and tax rules run once more for the last note created in this call; when none
            ' was created these calls receive 0.
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()
            ' Trecho de Totais Nota Fiscal
            CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & Cd_Lancamento)

            Verifica_Regra_Impostos(Me, Cd_Lancamento, 1)

            ' A State of 1 is the ADO open state. Recordsets already closed through their aliases
            ' are skipped, and the rest are closed here through their original variables.
            If Rs_CabecalhoXML.State = 1 Then
                Rs_CabecalhoXML.Close()
            End If

            Rs_CabecalhoXML = Nothing

            If Rs_ItensXML.State = 1 Then
                Rs_ItensXML.Close()
            End If

            Rs_ItensXML = Nothing
            If Rs_ParcelasXML.State = 1 Then
                Rs_ParcelasXML.Close()
            End If
            Rs_ParcelasXML = Nothing
            ' Accounting validation receives the note id and the NotasFaturamento origin after
            ' totals and tax rules have settled the values.
            ValidaContabilizacaoLancamento(Cd_Lancamento, OrigemContabilizacao.NotasFaturamento)

            Cursor.Current = Cursors.Default

            ' Incremented once per call that reaches this point, including the duplicate-key path
            ' through Sair.
            _importacaoSucesso += 1

        Catch ex As Exception
            ' Any failure while cancelling the transaction is swallowed, so the exception reported
            ' is the original one.
            Try
                Transacao_Cancelar(Me)
            Catch

            End Try

            ' Trata_Erros receives the exception message with the method name appended, together
            ' with the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

End Class
