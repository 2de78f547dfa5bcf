' Imports CT-e freight documents staged in TMP_CTE_IMPORTAR as purchase entry notes. For each
' selected key not already imported, it opens a transaction and inserts the header with
' INSERT…SELECT from the staging row. It then stores the XML in the document library, adds one
' item line built from form fields and the parsed document in Nota, and links the referenced
' documents. Next it runs the tax, freight apportionment and totals procedures, writes
' installments, commits, and can finalize the entry. Two helpers turn codes into integer literals
' and escape text for SQL.
Imports ADODB

Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each element of listaCtesImportar is joined as-is into an IN(...) list, so each must already
    ''' be a valid SQL literal and the list must not be empty. CT-es are processed one at a time,
    ''' each in its own transaction, in CD_ID order.
    ''' </summary>
    Private Sub Importar_Nota_Compra(listaCtesImportar As List(Of String))

        ' Read once before the loop. When it is True, each entry is passed to
        ' Finaliza_Lancamento_Entrada, but only after its transaction has been committed.
        Dim finaliza_cte_importado As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_FINALIZA_CTE_IMPORTADO", "TBL_CONFIGURACOES_COMPRAS", "CD_EMPRESA = " & Codigo_Empresa & " And CD_FILIAL = " & Codigo_Filial, "", "")


        ' Holds the identity of the entry most recently inserted. It is reset only for CT-es that
        ' are actually inserted, so after the loop it points to the last new entry, or stays 0 if
        ' none was inserted.
        Dim Numero_Entrada As Int64 = 0

        ' Both values are SQL fragments, not text: "NULL" is written unquoted into the item insert
        ' when the form field is blank.
        Dim Ds_Historico As String = "NULL"
        Dim Ds_Plano_Contas As String = "NULL"

        ' A single builder is shared by every statement in the loop. Each Execute is followed by
        ' Clear; without it the next statement would be appended to the previous SQL.
        Dim String_Sql As New System.Text.StringBuilder


        Dim Dt_Importacao As ADODB.Recordset

        Try

            Dim Ds_Cme_Entrada As String = ""
            Dim Ds_Desc_Cme_Entrada As String = ""

            Dt_Importacao = New ADODB.Recordset
            Dim Ds_Pesquisa As String

            Dt_Importacao.ActiveConnection = CnBanco
            ' A client-side cursor gives an accurate RecordCount, which the check before the loop
            ' relies on.
            Dt_Importacao.CursorLocation = CursorLocationEnum.adUseClientBatch

            Dim Dt_Nf_Fornecedor As New ADODB.Recordset
            Dim Dt_Fornecedor As New ADODB.Recordset

            Dt_Nf_Fornecedor.ActiveConnection = CnBanco
            Dt_Nf_Fornecedor.CursorLocation = CursorLocationEnum.adUseClientBatch

            Dt_Fornecedor.ActiveConnection = CnBanco
            Dt_Fornecedor.CursorLocation = CursorLocationEnum.adUseClientBatch

            Procedures.Loading_Inicia(False)

            ' Filtered by the current user, so staging rows loaded by other users with the same
            ' keys are not imported here.
            Ds_Pesquisa = String.Format("SELECT * FROM DBO.TMP_CTE_IMPORTAR WHERE CD_USUARIO = {0} AND NR_CHAVE_CTE IN({1}) ORDER BY CD_ID", Codigo_Usuario, String.Join(", ", listaCtesImportar))
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Dt_Importacao, Ds_Pesquisa)
            Ds_Pesquisa = String.Empty

            Dim Numero_Item As Int64 = 0
            Dim Numero_Parcela As Int64 = 0

            Dim Indice_Nota As Integer = 0

            Dim Ds_Produto As String = ""
            Dim Descricao_Material As String = ""


            ' Notas counts CT-es skipped as already present and Incluir counts headers inserted in
            ' this run. Both are reported in the final message.
            Dim Notas As Integer = 0
            Dim Incluir As Integer = 0

            If Dt_Importacao.RecordCount > 0 Then
                Do While Not Dt_Importacao.EOF

                    ' DoEvents lets the status bar repaint during this long synchronous loop. The
                    ' same pattern repeats before each step.
                    My.Forms.frm_Principal.st_Status.Text = String.Format("Aguarde... Verificando se CT-e [{0}] já foi Importada.", Dt_Importacao.Fields("NR_DOCUMENTO").Value)
                    Application.DoEvents()

                    ' Duplicates are detected through NR_CHAVE_NFE, because the header insert
                    ' below stores the CT-e key in that column. A key already there is counted in
                    ' Notas and gets no transaction.
                    Dim existe As Long = Funcoes.Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA", "NR_CHAVE_NFE = '" & Texto_Sql(Dt_Importacao.Fields("NR_CHAVE_CTE").Value) & "'")

                    If (existe <> 0) Then
                        Notas += 1
                    Else
                        ' A failure to open the transaction leaves the method at once, before any
                        ' insert for this CT-e.
                        If Not Transacao_Iniciar(Me) Then
                            Exit Sub
                        End If

                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Fornecedor"
                        Application.DoEvents()

                        Dim cd_fornecedor As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORNECEDOR", "TMP_CTE_IMPORTAR", String.Format("CD_ID = {0}", Dt_Importacao.Fields("CD_ID").Value), "", "")

                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Entidade Filial"
                        Application.DoEvents()

                        Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "SEL_EMPRESAS_FILIAIS", String.Format("CD_FILIAL = {0}", Codigo_Filial), "", "")

                        Numero_Entrada = 0
                        ' A blank destination becomes the SQL literal NULL. Otherwise
                        ' Codigo_Numerico normalizes it, so "0042" becomes 42, and text that is
                        ' not an integer throws, which sends control to the catch block and rolls
                        ' back.
                        Dim String_Destino = Trim(txt_Fornecedor_Destino.Text)

                        If (String_Destino = "") Then
                            String_Destino = "NULL"
                        Else
                            String_Destino = Codigo_Numerico(String_Destino)
                        End If

                        My.Forms.frm_Principal.st_Status.Text = String.Format("Aguarde... Gerando Cabeçalho CT-e :   {0}", Dt_Importacao.Fields("NR_DOCUMENTO").Value)
                        Application.DoEvents()

                        Dim Cd_TipoData As String

                        ' The first character of the combo text picks the entry-date expression,
                        ' which is spliced into the SELECT as SQL. '0' keeps the staging row's
                        ' DT_ENTRADA column, '1' uses the server's current date, and '2' uses the
                        ' date typed in txtDataEntrada, which is also written back to the staging
                        ' row.
                        Select Case cmb_DataEntrada.Text.Substring(0, 1)
                            Case 0
                                Cd_TipoData = "DT_ENTRADA"
                            Case 1
                                Cd_TipoData = "CAST(GETDATE() AS DATE)"
                            Case 2
                                Cd_TipoData = String.Format("CAST('{0}' AS DATE)", Format(CDate(txtDataEntrada.Text), "yyyy-MM-dd"))
                                _materialRepositorio.ExecutarComando(String.Format("UPDATE TMP_CTE_IMPORTAR SET DT_ENTRADA={0} WHERE CD_ID={1}", Cd_TipoData, Dt_Importacao.Fields("CD_ID").Value))
                        End Select

                        ' Model "67" is written with species 'CTEOS' and 67 in CD_SINTEGRA. Every
                        ' other model goes to the second branch, with 'CTE' and 57. Apart from
                        ' those two values the statements are the same.
                        If Trim(Dt_Importacao.Fields("DS_MODELO").Value) = "67" Then ' CT-E OS

                            String_Sql.Append("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_FILIAL,       CD_EMPRESA, CD_STATUS, CD_FORNECEDOR, CD_FORNECEDOR_DESTINO_FRETE, CD_TRANSPORTADOR,            CD_CARTEIRA,    CD_FORMA_PAGAMENTO,                                                        CD_MENSAGEM, CD_FRETE, CD_SINTEGRA,       CD_USUARIO,     CD_USUARIOAT, NR_CHAVE_NFE, DT_EMISSAO,      DT_ENTRADA, DT_CADASTRO, DT_ATUALIZACAO, DS_ESPECIE, DS_SERIE,                        DS_OBS, NR_PLACA, NR_DOCUMENTO, CD_ORIGEM_DADOS, CD_CIDADE_ORIGEM, CD_CIDADE_DESTINO)")
                            ' Placeholder order follows the column list: {2} is the freight
                            ' destination supplier, {3} the wallet, {4} the payment method, {5}
                            ' CD_MENSAGEM (the SPED note field if numeric, else NULL), {6}/{7} the
                            ' user, {8} the entry-date expression and {9} the staging row id.
                            ' CD_STATUS is fixed at 1 and CD_ORIGEM_DADOS at 27.
                            String_Sql.Append(String.Format("SELECT                                    {0}, {1},         1, CD_FORNECEDOR,        {2}, CD_TRANSPORTADOR, {3}, {4}, {5}, CD_FRETE,          67, {6}, {7}, NR_CHAVE_CTE, DT_EMISSAO, {8},   GETDATE(),      GETDATE(),    'CTEOS', DS_SERIE, 'IMPORTADO XML CTE ' + DS_OBS, NR_PLACA, NR_DOCUMENTO, 27,              CD_CIDADE_ORIGEM, CD_CIDADE_DESTINO FROM DBO.TMP_CTE_IMPORTAR WHERE CD_ID = {9}", _
                                                            Codigo_Filial, _
                                                            Codigo_Empresa, _
                                                            String_Destino, _
                                                            Codigo_Numerico(txt_Carteira.Text), _
                                                            Codigo_Numerico(txt_FrPagto.Text), _
                                                            IIf(IsNumeric(txt_OBSSped.Text), txt_OBSSped.Text, "NULL"), _
                                                            Codigo_Usuario, _
                                                            Codigo_Usuario, _
                                                            Cd_TipoData, _
                                                            Dt_Importacao.Fields("CD_ID").Value))

                        Else

                            String_Sql.Append("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_FILIAL,       CD_EMPRESA, CD_STATUS, CD_FORNECEDOR, CD_FORNECEDOR_DESTINO_FRETE, CD_TRANSPORTADOR,            CD_CARTEIRA,    CD_FORMA_PAGAMENTO,                                                        CD_MENSAGEM, CD_FRETE, CD_SINTEGRA,       CD_USUARIO,     CD_USUARIOAT, NR_CHAVE_NFE, DT_EMISSAO,    DT_ENTRADA, DT_CADASTRO, DT_ATUALIZACAO, DS_ESPECIE, DS_SERIE,                        DS_OBS, NR_PLACA, NR_DOCUMENTO, CD_ORIGEM_DADOS, CD_CIDADE_ORIGEM, CD_CIDADE_DESTINO)")
                            String_Sql.Append(String.Format("SELECT                                    {0}, {1},         1, CD_FORNECEDOR,        {2}, CD_TRANSPORTADOR, {3}, {4}, {5}, CD_FRETE,          57, {6}, {7}, NR_CHAVE_CTE, DT_EMISSAO, {8},   GETDATE(),      GETDATE(),      'CTE', DS_SERIE, 'IMPORTADO XML CTE ' + DS_OBS, NR_PLACA, NR_DOCUMENTO, 27,              CD_CIDADE_ORIGEM, CD_CIDADE_DESTINO        FROM DBO.TMP_CTE_IMPORTAR WHERE CD_ID = {9}", _
                                                         Codigo_Filial, _
                                                         Codigo_Empresa, _
                                                         String_Destino, _
                                                         Codigo_Numerico(txt_Carteira.Text), _
                                                         Codigo_Numerico(txt_FrPagto.Text), _
                                                         IIf(IsNumeric(txt_OBSSped.Text), txt_OBSSped.Text, "NULL"), _
                                                         Codigo_Usuario, _
                                                         Codigo_Usuario, _
                                                         Cd_TipoData, _
                                                         Dt_Importacao.Fields("CD_ID").Value))
                        End If


                        CnBanco.Execute(String_Sql.ToString)
                        String_Sql.Clear()

                        ' The new header's identity links every later row for this CT-e: library
                        ' document, items, linked documents and installments. When it is not
                        ' positive, all of those steps are skipped, but the transaction is still
                        ' committed.
                        Numero_Entrada = Funcoes.Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA")

                        ' INCLUI O XML NA BIBLIOTECA DE DCUMENTOS

                        Dim Cd_XmlCTe As String = ""

                        If Numero_Entrada > 0 Then

                            Incluir += 1

                            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Pasta Documentos XML CTE."
                            Application.DoEvents()

                            ' The 'XML CTE' library folder is created on first use. In both
                            ' branches its code is then read back by name, so Cd_XmlCTe ends up as
                            ' the same lookup either way.
                            If Funcoes.Busca_Count("TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML CTE'") <= 0 Then

                                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Criando Pasta Documentos XML CTE."
                                Application.DoEvents()

                                CnBanco.Execute(String.Format("INSERT INTO DBO.TBL_BIBLIOTECA_DOCUMENTOS_PASTAS(DS_PASTA, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) VALUES ('XML CTE', {0}, {1}, GETDATE(), GETDATE())", Codigo_Usuario, Codigo_Usuario))
                                Cd_XmlCTe = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML CTE'", "", "")

                            Else
                                Cd_XmlCTe = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML CTE'", "", "")

                            End If

                        End If

                        Numero_Item = 1

                        If Numero_Entrada > 0 Then

                            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Gravando CT-e na Biblioteca de Documentos."
                            Application.DoEvents()

                            Dim rs As New ADODB.Recordset

                            rs.ActiveConnection = CnBanco
                            rs.CursorLocation = CursorLocationEnum.adUseClientBatch

                            Ds_Pesquisa = "SELECT * FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS WHERE (CD_ARQUIVO = 0)"

                            ' The row is added with AddNew whatever this filter returns; the
                            ' recordset is opened here only to write one new document through
                            ' Update.
                            rs.Open(Ds_Pesquisa, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                            Ds_Pesquisa = String.Empty

                            rs.AddNew()

                            rs.Fields("CD_USUARIO").Value = Codigo_Usuario
                            rs.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            rs.Fields("DS_ARQUIVO").Value = "CTe - Arquivo XML"
                            rs.Fields("DS_FORM").Value = "frm_NotaFiscal_Entrada"
                            ' CD_REFERENCIA together with DS_FORM ties the stored XML to the new
                            ' entry.
                            rs.Fields("CD_REFERENCIA").Value = Numero_Entrada

                            ' If the folder lookup did not return a number, CD_PASTA is left unset
                            ' on the new row.
                            If IsNumeric(Cd_XmlCTe) Then
                                rs.Fields("CD_PASTA").Value = Cd_XmlCTe
                            End If
                            rs.Fields("DS_EXTENSAO_ARQUIVO").Value = ".xml"

                            ' The parsed document is found in Nota by matching nChave to the
                            ' staging key. If nothing matches, First throws, the catch block rolls
                            ' back, and the CT-e is not imported.
                            Dim bytesArq As Byte() = System.Text.Encoding.UTF8.GetBytes(Nota.First(Function(p) p.nChave = Convert.ToString(Dt_Importacao.Fields("NR_CHAVE_CTE").Value)).xmlCTe.ToString())

                            Dim StreamArq As New System.IO.MemoryStream(bytesArq)
                            ' With an empty XML the length is 0, so the bound is -1, which in VB
                            ' declares a zero-length array; Read then copies nothing.
                            Dim array(CInt(StreamArq.Length - 1)) As Byte

                            StreamArq.Read(array, 0, array.Length)
                            StreamArq.Close()

                            rs.Fields("IM_ARQUIVO").Value = array
                            rs.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                            rs.Update()

                            rs.Close()

                            Indice_Nota += 1

                            rs = Nothing

                            Dim Vl_Total_Produto As String = "0"

                            Ds_Cme_Entrada = txt_CME.Text
                            Ds_Desc_Cme_Entrada = lbl_CME.Text

                            Ds_Produto = Codigo_Numerico(txt_Produto.Text)

                            ' VERIFICA SE TEM GRADE TRIBUTARIA ESPECIFICA
                            Dim Dt_Tributaria As DataSet = Funcoes.Get_Grade_Tributaria(Me, "", cd_fornecedor, Ds_Produto, Ds_UF_Entidade, True, 0, 0)
                            ' A tax grid found for this supplier, product and state overrides the
                            ' CME typed on the form, but only when its first row has a numeric
                            ' CD_CME_ENTRADA. Otherwise the form values stay.
                            If Dt_Tributaria.Tables.Count > 0 Then
                                If Dt_Tributaria.Tables(0).Rows.Count > 0 Then
                                    If IsNumeric(Dt_Tributaria.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString) Then
                                        Ds_Cme_Entrada = Dt_Tributaria.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString
                                        Ds_Desc_Cme_Entrada = Dt_Tributaria.Tables(0).Rows(0)("DS_CME_ENTRADA").ToString
                                    End If
                                End If
                            End If

                            Descricao_Material = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", String.Format("CD_MATERIAL = {0}", Ds_Produto), "", "")

                            Dim Icms As String = 0
                            Dim Base_Calc_Icms As String = 0
                            Dim Al_Icms As String = "0"

                            Dim BaseIcms = Nota.First(Function(p) p.nChave = Convert.ToString(Dt_Importacao.Fields("NR_CHAVE_CTE").Value))

                            ' When the document has an ICMS base, its values are copied. Otherwise
                            ' the whole total becomes the base with zero tax and zero rate.
                            ' Example: vTotal 150 and vBC 0 give base 150, ICMS 0, rate 0.
                            If BaseIcms.vBC > 0 Then
                                Vl_Total_Produto = BaseIcms.vTotal
                                Base_Calc_Icms = BaseIcms.vBC
                                Al_Icms = BaseIcms.pICMS
                                Icms = BaseIcms.vICMS
                            Else
                                Vl_Total_Produto = BaseIcms.vTotal
                                Base_Calc_Icms = BaseIcms.vTotal
                                Icms = 0
                            End If

                            ' Account and history codes are optional. Blank means the SQL literal
                            ' NULL; anything else must parse as an integer, or Codigo_Numerico
                            ' throws.
                            If Not String.IsNullOrWhiteSpace(Trim(txt_Conta_Contabil.Text)) Then
                                Ds_Plano_Contas = Codigo_Numerico(Trim(txt_Conta_Contabil.Text))
                            Else
                                Ds_Plano_Contas = "NULL"
                            End If

                            If Not String.IsNullOrWhiteSpace(Trim(txt_Historico.Text)) Then
                                Ds_Historico = Codigo_Numerico(Trim(txt_Historico.Text))
                            Else
                                Ds_Historico = "NULL"
                            End If

                            ' No item can be written without a numeric CME. The transaction is
                            ' rolled back here and the method ends without the success message.
                            If Not IsNumeric(Ds_Cme_Entrada) Then
                                Procedures.Transacao_Cancelar(Me)
                                MsgBox("NATUREZA DE ESTOQUE NÃO INFORMADA/CONFIGURADA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            End If

                            ' Every value is a ready-made SQL fragment: text is pre-quoted, blanks
                            ' are NULL and dates are GETDATE(). Replace(CDbl(x), ",", ".") turns
                            ' the culture-formatted number into a SQL decimal, so 150,5 becomes
                            ' 150.5. The IBS/CBS fields start at zero.
                            Dim Itens As Dictionary(Of String, Object) =
                                New Dictionary(Of String, Object) From {
                                {"CD_ENTRADA", Numero_Entrada},
                                {"CD_ITEM", Numero_Item},
                                {"CD_MATERIAL", Ds_Produto},
                                {"CD_CME", Ds_Cme_Entrada},
                                {"DS_CME", String.Format("'{0}'", Texto_Sql(Ds_Desc_Cme_Entrada))},
                                {"CD_USUARIO", Codigo_Usuario},
                                {"CD_USUARIOAT", Codigo_Usuario},
                                {"CD_LOTE", If(IsNumeric(txt_Lote.Text), txt_Lote.Text, "NULL")},
                                {"CD_ALMOXARIFADO", If(IsNumeric(txt_Almoxarifado.Text), txt_Almoxarifado.Text, "NULL")},
                                {"DS_MATERIAL", String.Format("'{0}'", Replace(Descricao_Material, "'", ""))},
                                {"DS_UNIDADE", "'UN'"},
                                {"NR_QUANTIDADE", "1"},
                                {"VL_UNITARIO", Replace(CDbl(Vl_Total_Produto), ",", ".")},
                                {"VL_CUSTO_COMPRA", Replace(CDbl(Vl_Total_Produto), ",", ".")},
                                {"VL_TOTAL", Replace(CDbl(Vl_Total_Produto), ",", ".")},
                                {"AL_ICMS", Replace(CDbl(Al_Icms), ",", ".")},
                                {"VL_BASE_ICMS", Replace(CDbl(Base_Calc_Icms), ",", ".")},
                                {"VL_ICMS", Replace(CDbl(Icms), ",", ".")},
                                {"DT_CADASTRO", "GETDATE()"},
                                {"DT_ATUALIZACAO", "GETDATE()"},
                                {"CD_CONTA_CONTABIL", Ds_Plano_Contas},
                                {"CD_HISTORICO", Ds_Historico},
                                {"CD_SITTRIBUTARIA", String.Format("'{0}'", ObterSituacaoTributaria(Ds_Cme_Entrada, Ds_Produto))},
                                {"VL_FCP_ST", "0.00"},
                                {"PR_FCP_ST", "0.00"},
                                {"AL_IBS_MUNICIPAL_REGULAR", "0.00"},
                                {"AL_DIFERIMENTO_IBS_ESTADUAL", "0.00"},
                                {"VL_DIFERIMENTO_IBS_ESTADUAL", "0.00"},
                                {"AL_IBS_ESTADUAL_REGULAR", "0.00"},
                                {"VL_IBS_ESTADUAL_REGULAR", "0.00"},
                                {"AL_DIFERIMENTO_CBS", "0.00"},
                                {"VL_DIFERIMENTO_CBS", "0.00"},
                                {"AL_CBS_REGULAR", "0.00"},
                                {"VL_CBS_REGULAR", "0.00"}
                            }

                            ' Called before the keys and values are joined, so whatever it adds to
                            ' or changes in the dictionary goes into the insert.
                            AdicionarCamposReformaTributaria(Itens, BaseIcms.Impostos.IBSCBS)

                            ' A dictionary's Keys and Values enumerate in matching order, so the
                            ' i-th column pairs with the i-th value.
                            Dim String_Campos As String = String.Join(", ", Itens.Keys)
                            Dim String_Valores As String = String.Join(", ", Itens.Values)

                            String_Sql.Append(String.Format("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ({0}) ", String_Campos))
                            ' All selected values are constants, so DISTINCT collapses the result
                            ' to one row. Exactly one item line (CD_ITEM 1) is inserted when the
                            ' CT-e has at least one staging item, and none when it has no staging
                            ' items.
                            String_Sql.Append(String.Format("SELECT DISTINCT {0} ", String_Valores))
                            String_Sql.Append("FROM DBO.TMP_CTE_IMPORTAR_ITENS ")
                            String_Sql.Append(String.Format("WHERE NR_CHAVE_CTE = '{0}'", Texto_Sql(Dt_Importacao.Fields("NR_CHAVE_CTE").Value)))
                            CnBanco.Execute(String_Sql.ToString)
                            String_Sql.Clear()

                            ' The PIS/COFINS base is computed from the key and the staging total,
                            ' then recorded against the new entry.
                            Dim ValorBasePISCOFINS_CTe = CacularBaseCalculoPisCofins(CStr(Dt_Importacao.Fields("NR_CHAVE_CTE").Value), CDec(Dt_Importacao.Fields("VL_TOTAL").Value))
                            GravarPisCofinsEntrada(Numero_Entrada, ValorBasePISCOFINS_CTe)

                            With Dt_Nf_Fornecedor
                                Ds_Pesquisa = String.Format("Select * FROM DBO.TMP_CTE_IMPORTAR_ITENS WHERE NR_CHAVE_CTE = '{0}' AND CD_USUARIO = {1} ORDER BY CD_ID", Texto_Sql(Dt_Importacao.Fields("NR_CHAVE_CTE").Value), Codigo_Usuario)
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Dt_Nf_Fornecedor, Ds_Pesquisa)
                                Ds_Pesquisa = String.Empty

                                ' Each staging item row for this key and user yields one
                                ' linked-document row in the loop below. Numero_Item is advanced
                                ' once per row.
                                If .RecordCount > 0 Then

                                    Dim itensNota = Nota.Where(
                                        Function(p)
                                            Return p.nItem > 0
                                        End Function).Select(
                                        Function(p)
                                            Return p
                                        End Function)

                                    Do While Not .EOF


                                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Produto."
                                        Application.DoEvents()

                                        ' The product is marked active and GravarMD5 runs with the
                                        ' same filter. Both repeat once per item row for the same
                                        ' product.
                                        CnBanco.Execute(String.Format("UPDATE DBO.TBL_MATERIAIS SET X_ATIVO = 1 WHERE CD_MATERIAL = {0}", Ds_Produto))

                                        Procedures.GravarMD5(String.Format("CD_MATERIAL = {0}", Ds_Produto), "TBL_MATERIAIS", "")

                                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Descrição do Produto."
                                        Application.DoEvents()

                                        My.Forms.frm_Principal.st_Status.Text = String.Format("Aguarde... Gravando Produto: {0}", Ds_Produto)
                                        Application.DoEvents()

                                        'GRAVA A TABELA DE NF DO CTE X ENTRADA.
                                        String_Sql.Append("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO (CD_ENTRADA, CD_ITEM,       CD_USUARIO, VL_DOCUMENTO, TIPO_DOCUMENTO, DT_EMISSAO_NF,     CD_USUARIOAT, NR_DOCUMENTO, NR_CHAVE_NFE) ")
                                        String_Sql.Append(String.Format("SELECT  DISTINCT                                            {0}, CD_ITEM, {1},     VL_TOTAL, TIPO_DOCUMENTO, DT_EMISSAO_NF, {2}, NR_DOCUMENTO, NR_CHAVE_NFE  ", Numero_Entrada, Codigo_Usuario, Codigo_Usuario))
                                        ' Each pass copies exactly the current staging item,
                                        ' selected by its CD_ID, into the entry's linked-document
                                        ' table under the new CD_ENTRADA.
                                        String_Sql.Append(String.Format("FROM DBO.TMP_CTE_IMPORTAR_ITENS WHERE CD_ID = {0} ", Dt_Nf_Fornecedor.Fields("CD_ID").Value))

                                        CnBanco.Execute(String_Sql.ToString)
                                        String_Sql.Clear()

                                        Numero_Item += 1
                                        .MoveNext()
                                    Loop
                                End If

                                .Close()
                            End With

                            Dim Ds_Nf_Fornecedor = dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value.ToString()

                            ' The complement check reads the grid's current row, not the staging
                            ' record. Bs_Pesquisa.MoveNext below advances that row once per CT-e
                            ' inserted in this pass; CT-es skipped as already imported do not
                            ' advance it.
                            If dgv_Pesquisa.CurrentRow.Cells("tpNF").Value.ToString() = "Complemento" Then

                                Dim StringSql_Frete As New System.Text.StringBuilder
                                StringSql_Frete.Append("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA  , CD_ITEM  , CD_MATERIAL  , CD_CME   , DS_CME    , CD_USUARIO      , CD_USUARIOAT    , CD_LOTE                                                     , CD_ALMOXARIFADO                                                             , DS_MATERIAL                       , DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO                           , VL_CUSTO_COMPRA                       , VL_TOTAL                              , AL_ICMS                                 , VL_BASE_ICMS                       , VL_ICMS                          , DT_CADASTRO, DT_ATUALIZACAO, CD_CONTA_CONTABIL,       CD_HISTORICO,                                  CD_SITTRIBUTARIA, VL_FCP_ST, PR_FCP_ST)")
                                ' The extra line repeats the main item's values under the next
                                ' item number. Example: two linked documents leave Numero_Item at
                                ' 3, so the complement is item 3. This statement writes no IBS/CBS
                                ' columns.
                                StringSql_Frete.Append(String.Format("                                              SELECT {0}, {1}, {2}, {3}, '{4}', {5}, {6}, {7}, {8}, '{9}','UN'       , 1            , {10}, {11}, {12}, {13} , {14}, {15}, GETDATE()  , GETDATE()     , {16}   , {17}, '{18}',      0.00,      0.00", Numero_Entrada, Numero_Item, Ds_Produto, Ds_Cme_Entrada, Texto_Sql(Ds_Desc_Cme_Entrada), Codigo_Usuario, Codigo_Usuario, IIf(IsNumeric(txt_Lote.Text), txt_Lote.Text, "NULL"), IIf(IsNumeric(txt_Almoxarifado.Text), txt_Almoxarifado.Text, "NULL"), Replace(Descricao_Material, "'", ""), Replace(CDbl(Vl_Total_Produto), ",", "."), Replace(CDbl(Vl_Total_Produto), ",", "."), Replace(CDbl(Vl_Total_Produto), ",", "."), Replace(CDbl(Al_Icms), ",", "."), Replace(CDbl(Base_Calc_Icms), ",", "."), Replace(CDbl(Icms), ",", "."), Ds_Plano_Contas, Ds_Historico, ObterSituacaoTributaria(Ds_Cme_Entrada, Ds_Produto)))


                                CnBanco.Execute(StringSql_Frete.ToString)
                                StringSql_Frete.Clear()

                            End If

                            Bs_Pesquisa.MoveNext()

                            'Rateio ICMS
                            String_Sql.Append(String.Format("SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA {0}, {1}, {2}, {3}", Numero_Entrada, 1, Ds_Cme_Entrada, Ds_Produto))

                            CnBanco.Execute(String_Sql.ToString)
                            String_Sql.Clear()

                            'Rateio do Frete
                            Rateia_Valor_Frete(Numero_Entrada)

                            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                            Application.DoEvents()

                            ' Atualiza valores em Compras Nota Fiscal Entrada

                            CnBanco.Execute(String.Format("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA {0}", Numero_Entrada))

                            My.Forms.frm_Principal.st_Status.Text = String.Format("Aguarde... Atualizando Outros Valores CT-e : {0}", Dt_Importacao.Fields("NR_DOCUMENTO").Value)
                            Application.DoEvents()

                            ' Freight, insurance and other amounts are copied from the staging row
                            ' after the totals procedure has run. Discount is written only when it
                            ' is positive, and is otherwise left as the insert set it.
                            CnBanco.Execute(String.Format("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET VL_FRETENF = {0}, VL_SEGURO = {1}, VL_OUTRAS = {2} WHERE CD_ENTRADA = {3}", Replace(CDbl(Dt_Importacao.Fields("VL_FRETENF").Value), ",", "."), Replace(CDbl(Dt_Importacao.Fields("VL_SEGURO").Value), ",", "."), Replace(CDbl(Dt_Importacao.Fields("VL_OUTRAS").Value), ",", "."), Numero_Entrada))

                            ' TRATA DESCONTO

                            If CDbl(Dt_Importacao.Fields("VL_DESCONTO").Value) > 0 Then
                                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Descontos"
                                Application.DoEvents()

                                CnBanco.Execute(String.Format("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET VL_DESCONTO = {0} WHERE CD_ENTRADA = {1}", Replace(CDbl(Dt_Importacao.Fields("VL_DESCONTO").Value), ",", "."), Numero_Entrada))
                            End If

                            ' Without a valid due date, installments come from
                            ' GerarParcelasImportacaoCte using the payment-method code; CInt
                            ' throws there if that field is not numeric. With a date, a single
                            ' installment 1 is written for the staging VL_TOTAL.
                            If IsDate(txt_DtVencimento.Text) = False Then

                                GerarParcelasImportacaoCte(CInt(txt_FrPagto.Text), CInt(Dt_Importacao.Fields("CD_ID").Value), Numero_Entrada)

                            Else

                                Numero_Parcela = 1

                                ' GRAVA PARCELAS.
                                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Gravando Parcelas CT-e : " & Dt_Importacao.Fields("NR_DOCUMENTO").Value
                                Application.DoEvents()

                                Dim Str_Parcela As String = "INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (CD_ENTRADA,          NR_PARCELA,         CD_USUARIO,            CD_USUARIOAT,       DT_VENCIMENTO,                                                                               VL_PARCELA, DT_CADASTRO, DT_ATUALIZACAO)SELECT                                               " & _
                                                Numero_Entrada & ", " & _
                                                Numero_Parcela & ", " & _
                                                Codigo_Usuario & "," & _
                                                Codigo_Usuario & ", " & _
                                                "CONVERT(DATETIME, '" & Format(CDate(txt_DtVencimento.Text), "yyyy-MM-dd") & "',102), " & _
                                                "VL_TOTAL, " &
                                        "GETDATE(),   " & _
                                        "GETDATE() FROM DBO.TMP_CTE_IMPORTAR WHERE CD_ID = " & Dt_Importacao.Fields("CD_ID").Value

                                CnBanco.Execute(Str_Parcela)
                                Str_Parcela = ""

                            End If

                        End If

                        ' The commit happens only after every statement for this CT-e. A failure
                        ' here ends the method without the summary message.
                        If Not Transacao_Finalizar(Me) Then
                            Exit Sub
                        End If

                        If finaliza_cte_importado = True Then
                            Finaliza_Lancamento_Entrada(Numero_Entrada)
                        End If

                    End If
                    ' Runs for both the skip and the import paths, so every selected record is
                    ' visited once.
                    Dt_Importacao.MoveNext()

                Loop

            End If

            ' ATUALIZA VALORES EM COMPRAS NOTA FISCAL ENTRADA

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            ' Recalculates totals and checks the tax rule for Numero_Entrada only, the last entry
            ' inserted in this run, or 0 when none was.
            CnBanco.Execute(String.Format("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA {0}", Numero_Entrada))

            ' VERIFICA SE TOTAL DA CUSTO DE COMPRA CONFERE
            Funcoes.Verifica_Regra_Impostos(Me, Numero_Entrada, 0)

            ' State 1 is ADODB's open state, so Close is called only on open recordsets.
            If Dt_Importacao.State = 1 Then
                Dt_Importacao.Close()
            End If
            Dt_Importacao = Nothing

            If Dt_Nf_Fornecedor.State = 1 Then
                Dt_Nf_Fornecedor.Close()
            End If
            Dt_Nf_Fornecedor = Nothing

            If Dt_Fornecedor.State = 1 Then
                Dt_Fornecedor.Close()
            End If
            Dt_Fornecedor = Nothing

            Procedures.Loading_Fim(False)

            MsgBox("IMPORTAÇÃO REALIZADA COM SUCESSO!" & vbCrLf &
                   $"Quantidade de notas importadas: {Incluir}" & vbCrLf &
                   $"Quantidade de notas importadas anteriormente: {Notas}", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Leaves the last inserted entry code in Variaveis.Codigo_Pesquisado, or 0 when every
            ' CT-e was already imported.
            Variaveis.Codigo_Pesquisado = Numero_Entrada

            Me.Close()

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            ' The rollback attempt is wrapped so that a failure while cancelling does not hide the
            ' original error passed to Trata_Erros.
            Try
                Procedures.Transacao_Cancelar(Me)
            Catch
            End Try
            Procedures.Trata_Erros(Exc.Message & vbCrLf &
                                           "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                                           Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns user-typed codes into SQL integer literals. Surrounding spaces and a sign are accepted
    ''' and leading zeros dropped, so " 007 " becomes 7. Empty text or text like "12a" throws
    ''' FormatException, which during import rolls the CT-e back through the catch block.
    ''' </summary>
    Private Shared Function Codigo_Numerico(valor As String) As String
        Dim numero As Long
        If Not Long.TryParse(valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            Throw New FormatException("Código inválido: " & valor)
        End If
        Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a SQL string literal: CAIXA D'AGUA
    ''' becomes CAIXA D''AGUA. Nothing and DBNull both become an empty string through
    ''' Convert.ToString.
    ''' </summary>
    Private Shared Function Texto_Sql(valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

End Class
