' Builds an XML description of one fiscal sales entry from several database views. It writes that
' XML to XmlGerado.xml in the application folder, reads it back and sends its root element to a
' SOAP web service. A single XmlTextWriter is shared by every step, and the sections are written
' in a fixed order: header, main supplier, supplier items, note, tax items, installments,
' products, apportionments and accounting lines. The product recordset MR stays open until after
' the accounting section, because the later sections read DT_SAIDA and DS_Chave_Acesso from its
' current row. The variable rsSecao always points at the section recordset most recently opened,
' so the Catch block can close it. When the service's reply starts with "OK", the entry may be
' reported in a message box and its invoice flag set in the database.
Imports System.IO
Imports System.Xml

Partial Public Class Mivorio_Tributario

#Region "Lancamentos Fiscais"

    ''' <summary>
    ''' Cd_Lancamento picks the entry that every section query filters on. X_Exportacao_Unica only
    ''' decides whether a success message box is shown. X_Agrupado switches several queries and
    ''' fields to their grouped variants. Cod_Entidade is read only by the grouped header query.
    ''' Progress is shown on frm_Principal's status bar, with DoEvents after each status change so
    ''' the text is repainted during the long run.
    ''' </summary>
    Public Sub LctoFisSai_CupomFiscal(ByVal Cd_Lancamento As Integer, ByVal X_Exportacao_Unica As Boolean, ByVal X_Agrupado As Boolean, ByVal Cod_Entidade As String)
        ' The writer is created before the Try, so a failure to create or overwrite XmlGerado.xml
        ' propagates to the caller instead of reaching the Catch block. Any earlier file with that
        ' name is replaced on each call.
        Dim xtArquivoGerado As System.Xml.XmlTextWriter = New System.Xml.XmlTextWriter(My.Application.Info.DirectoryPath & "\XmlGerado.xml", System.Text.Encoding.UTF8)
        Dim sRetorno As String = ""
        Dim sCodFiscal As String = ""
        Dim xProdutos As String
        ' MR and rsSecao are declared outside the Try so the Catch block can still reach them and
        ' close whatever recordset was open when an error happened.
        Dim MR As ADODB.Recordset = Nothing
        Dim rsSecao As ADODB.Recordset = Nothing
        Try
            Dim xmldoc As New XmlDocument
            ' q_NumLct numbers the supplier items and is then reset to number the products.
            ' q_Fornecedores numbers the apportionment rows, q_Produtos the accounting rows and
            ' x_Contador the tax items. Each sequence starts at 1.
            Dim q_NumLct As Long = 0
            Dim q_Fornecedores As Long = 0
            Dim q_Produtos As Long = 0
            Dim x_Contador As Long = 0
            ' The root element opened here stays open until the end of the Try block, so every
            ' section below is written as a child of it.
            xtArquivoGerado.WriteStartDocument()
            xtArquivoGerado.WriteStartElement("ns_lancamento_fiscal.xsd")
            xtArquivoGerado.WriteAttributeString("xmlns", "smal-currier")
            xtArquivoGerado.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            ' The status bar text is set and DoEvents is called before each database step, so the
            ' form repaints while this long, single-threaded export runs.
            frm_Principal.st_Status.Text = "Iniciando Processamento ..."
            Application.DoEvents()
            Call Procedures.Loading_Inicia(False)
            Dim rsLcto As New ADODB.Recordset
            With rsLcto
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' In non-grouped mode the header comes from the single fiscal entry with this id.
                ' In grouped mode it comes from the rows of the exit entity, with single quotes
                ' doubled so the value stays one SQL literal (O'Neil becomes O''Neil).
                If X_Agrupado = False Then
                    xProdutos = "Select a.*, c.x_codigo_mivorio  from Lancamento_Fiscal a, Entidade c where a.CD_lancamento_Fiscal = " & CStr(Cd_Lancamento)
                Else
                    xProdutos = "Select a.*, c.x_codigo_mivorio  from Lancamento_Fiscal a, Entidade c where a.Cd_Entidade_Saida = '" & Replace(Cod_Entidade, "'", "''") & "'"
                End If
                ' Only the first row of this result is read, and there is no EOF check. A query
                ' that returns no rows makes the first Fields access raise an error, which the
                ' Catch block then handles.
                .Open(xProdutos, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                xProdutos = String.Empty
                xtArquivoGerado.WriteStartElement("infLctoFisSDet")
                ' WriteElementString takes a String, so each field value is converted implicitly.
                ' Fields that may hold DBNull are checked first and written as empty elements,
                ' because converting DBNull to String raises an error.
                xtArquivoGerado.WriteElementString("CD_LANCTO_FISCAL", .Fields("CD_Lancamento_Fiscal").Value)
                xtArquivoGerado.WriteElementString("DT_ENTRADA", .Fields("DT_Saida").Value)
                xtArquivoGerado.WriteElementString("CD_TP_LANCTO_FISCAL", .Fields("CD_TP_Lancamento_Fiscal").Value)
                xtArquivoGerado.WriteElementString("NUM_NF", .Fields("NUM_Nota_Fiscal").Value)
                xtArquivoGerado.WriteElementString("CD_MOD_DOCTO_FISCAL", .Fields("CD_Modelo_Documento_Fiscal").Value)
                ' A client with no code still produces a CD_CLIFOR element, just an empty one, so
                ' the element list is the same for every entry.
                If Not IsDBNull(.Fields("CD_Cliente").Value) Then
                    xtArquivoGerado.WriteElementString("CD_CLIFOR", .Fields("CD_Cliente").Value)
                Else
                    xtArquivoGerado.WriteElementString("CD_CLIFOR", "")
                End If
                xtArquivoGerado.WriteElementString("VL_BRUTO", .Fields("VL_Total_Servico").Value)
                xtArquivoGerado.WriteElementString("VL_FRETE", .Fields("VL_Frete").Value)
                xtArquivoGerado.WriteElementString("VL_DESPESAS", .Fields("VL_Despesa_Acessoria").Value)
                If Not IsDBNull(.Fields("VL_Desconto").Value) Then
                    xtArquivoGerado.WriteElementString("VL_DESCONTOS", .Fields("VL_Desconto").Value)
                Else
                    xtArquivoGerado.WriteElementString("VL_DESCONTOS", "")
                End If
                If Not IsDBNull(.Fields("NUM_Lancamento").Value) Then
                    xtArquivoGerado.WriteElementString("NUM_LANCTO", .Fields("NUM_Lancamento").Value)
                Else
                    xtArquivoGerado.WriteElementString("NUM_LANCTO", "")
                End If
                xtArquivoGerado.WriteElementString("CD_ENTIDADE", .Fields("CD_Entidade_Saida").Value)
                If Not IsDBNull(.Fields("CD_Lancamento_Contabil").Value) Then
                    xtArquivoGerado.WriteElementString("NUM_LANCTO_CONTABIL", .Fields("CD_Lancamento_Contabil").Value)
                Else
                    xtArquivoGerado.WriteElementString("NUM_LANCTO_CONTABIL", "")
                End If
                ' In grouped mode the invoice flag is always sent as "0", no matter what the first
                ' row holds.
                If Not X_Agrupado Then
                    xtArquivoGerado.WriteElementString("X_FATURA_GERADA", .Fields("X_Fatura_Gerada").Value)
                Else
                    xtArquivoGerado.WriteElementString("X_FATURA_GERADA", "0")
                End If
                ' CD_TITULO_CR is filled only for a non-grouped entry whose X_Fatura_Gerada is
                ' True. It then carries the CD_Entidade_Saida value, and in every other case it is
                ' empty.
                If Not X_Agrupado Then
                    If .Fields("X_Fatura_Gerada").Value = True Then
                        xtArquivoGerado.WriteElementString("CD_TITULO_CR", .Fields("CD_Entidade_Saida").Value)
                    Else
                        xtArquivoGerado.WriteElementString("CD_TITULO_CR", "")
                    End If
                Else
                    xtArquivoGerado.WriteElementString("CD_TITULO_CR", "")
                End If
                If Not IsDBNull(.Fields("NUM_Nota_Fiscal_Servico").Value) Then
                    xtArquivoGerado.WriteElementString("NUM_NOTA_FISCAL", .Fields("NUM_Nota_Fiscal_Servico").Value)
                Else
                    xtArquivoGerado.WriteElementString("NUM_NOTA_FISCAL", "")
                End If
                If Not IsDBNull(.Fields("DT_Vencimento").Value) Then
                    xtArquivoGerado.WriteElementString("DT_VENC", .Fields("DT_Vencimento").Value)
                Else
                    xtArquivoGerado.WriteElementString("DT_VENC", "")
                End If
                If Not IsDBNull(.Fields("X_COD_ROTINA").Value) Then
                    xtArquivoGerado.WriteElementString("COD_ROTINA", .Fields("X_COD_ROTINA").Value)
                Else
                    xtArquivoGerado.WriteElementString("COD_ROTINA", "")
                End If
                xtArquivoGerado.WriteElementString("OBS", .Fields("TX_Obs_Lancamento_Fiscal").Value)
                xtArquivoGerado.WriteEndElement()
                ' The header recordset is closed right after its single row is written. Nothing
                ' later reads from it.
                .Close()
                rsLcto = Nothing
            End With
            frm_Principal.st_Status.Text = "Obtendo Fornecedores ..."
            Application.DoEvents()
            Dim rsFornecedores As New ADODB.Recordset
            With rsFornecedores
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Not X_Agrupado Then
                    ' Both branches build the same query text, so this section reads the same rows
                    ' whatever X_Agrupado is.
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Ent_Itens where Cd_Lancamento_Fiscal = " & Cd_Lancamento
                Else
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Ent_Itens where Cd_Lancamento_Fiscal = " & Cd_Lancamento
                End If
                .Open(xProdutos, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                xProdutos = String.Empty
                ' Only the first row's supplier and entry codes are written. Like the header, this
                ' section reads one row and does not check for EOF.
                xtArquivoGerado.WriteStartElement("infLctoFisSFornPrinc")
                xtArquivoGerado.WriteElementString("CD_FORNECEDOR", .Fields("CD_FORNECEDOR").Value)
                xtArquivoGerado.WriteElementString("CD_LANCTO_FISCAL", .Fields("CD_Lancamento").Value)
                xtArquivoGerado.WriteEndElement()
                .Close()
                rsFornecedores = Nothing
            End With

            frm_Principal.st_Status.Text = "Obtendo Fornecedores Lançamentos ..."
            Application.DoEvents()
            Dim rsFornecedoresItens As New ADODB.Recordset
            With rsFornecedoresItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Not X_Agrupado Then
                    ' The query groups by entry and supplier and orders by the first column, so
                    ' each infCorpoSFornItens block holds one row of that grouped result.
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Ent_Itens_Produtos where Cd_Lancamento_Fiscal = " & Cd_Lancamento & " group by CD_Lancamento_Fiscal, CD_Fornecedor Order by 1"
                Else
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Ent_Itens_Produtos where Cd_Lancamento_Fiscal = " & Cd_Lancamento & " group by CD_Lancamento_Fiscal, CD_Fornecedor Order by 1"
                End If
                .Open(xProdutos, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                xProdutos = String.Empty
                ' RecordCount is reliable here because the cursor is client-side. The check keeps
                ' MoveFirst from being called on an empty result, in which case the section writes
                ' nothing.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        q_NumLct += 1
                        xtArquivoGerado.WriteStartElement("infCorpoSFornItens")
                        ' N_Item is the running count q_NumLct, so the items are numbered 1, 2, 3
                        ' in the order the rows are read.
                        xtArquivoGerado.WriteAttributeString("N_Item", CStr(q_NumLct))
                        xtArquivoGerado.WriteStartElement("det_infCorpoSFornItens")
                        xtArquivoGerado.WriteElementString("CD_EMPRESA_MIVORIO_TRIBUTARIO", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                        xtArquivoGerado.WriteElementString("FORNECEDOR", .Fields("CD_Fornecedor").Value)
                        xtArquivoGerado.WriteElementString("CD_LANCTO_FISCAL", .Fields("Cd_Lancamento_Fiscal").Value)
                        xtArquivoGerado.WriteElementString("FORNEC_PRINC", .Fields("CD_Fornecedor").Value)
                        ' A DT_Fatura that is neither numeric nor a date, including DBNull, is sent as
                        ' 1980-01-01.
                        If IsNumeric(.Fields("DT_Fatura").Value) OrElse IsDate(.Fields("DT_Fatura").Value) Then
                            xtArquivoGerado.WriteElementString("DT_NF", .Fields("DT_Fatura").Value)
                        Else
                            xtArquivoGerado.WriteElementString("DT_NF", "1980-01-01")
                        End If
                        If Not IsDBNull(.Fields("CD_Fornecedor_Compra").Value) Then
                            ' The supplier purchase code is split into characters 1–4, 5–6 and 7–8
                            ' and joined with dots, so "12345678" is sent as "1234.56.78". Mid
                            ' returns empty pieces past the end of a short value, so "12345"
                            ' becomes "1234.5.".
                            xtArquivoGerado.WriteElementString("FORNEC_COMPRA", Mid(.Fields("CD_Fornecedor_Compra").Value, 1, 4) & "." & Mid(.Fields("CD_Fornecedor_Compra").Value, 5, 2) & "." & Mid(.Fields("CD_Fornecedor_Compra").Value, 7, 2))
                        Else
                            xtArquivoGerado.WriteElementString("FORNEC_COMPRA", "")
                        End If
                        xtArquivoGerado.WriteElementString("CNPJ_CPF", .Fields("NUM_CNPJ_CPF").Value)
                        xtArquivoGerado.WriteElementString("CD_MODELO_NF", .Fields("Cd_Modelo_Documento_Fiscal").Value)
                        xtArquivoGerado.WriteEndElement()
                        xtArquivoGerado.WriteEndElement()
                        .MoveNext()
                    Loop
                End If
                .Close()
                rsFornecedoresItens = Nothing
                ' Resetting the counter here makes the product section's N_Item and
                ' CD_TP_LANCTO_FISCAL numbering start again at 1.
                q_NumLct = 0
            End With
            frm_Principal.st_Status.Text = "Obtendo Produtos Lançados ..."
            Application.DoEvents()
            ' MR is assigned to the outer variable and is not closed at the end of its section.
            ' The tax, product, apportionment and accounting sections read DT_SAIDA and
            ' DS_Chave_Acesso from its current row, and it is closed only after the XML is
            ' complete.
            MR = New ADODB.Recordset
            ' These defaults are the values left in place when the product query returns no rows.
            Dim sChaveLcto As String = "0"
            Dim VL_BC_ICMS As String = "0"
            Dim VL_ICMS As String = "0"
            With MR
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Not X_Agrupado Then
                    ' Rows whose Tp_Produto equals the two-space literal are left out. In grouped
                    ' mode the rows are ordered by DT_Saida, so the row MR stays on, and whose
                    ' date later sections reuse, is the earliest one.
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_produtos where Tp_Produto <> '  ' and Cd_Lancamento_Fiscal = " & Cd_Lancamento
                Else
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_produtos where Tp_Produto <> '  ' and Cd_Lancamento_Fiscal = " & Cd_Lancamento & " Order by DT_Saida"
                End If
                .Open(xProdutos, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                xProdutos = String.Empty
                ' Only MR's first row feeds the note block. Later sections still read that same
                ' first row through MR, because MR is never moved.
                If .RecordCount > 0 Then
                    If Not X_Agrupado Then
                        ' The lookup key is "LCT" followed by an id: the row's Cd_Lancamento when
                        ' not grouped, the parameter when grouped. For id 152 it is "LCT152". The
                        ' same key is written as CHAVE_LCTO in every later section and as
                        ' CHAVE_REF here.
                        sChaveLcto = "LCT" & .Fields("Cd_Lancamento").Value
                    Else
                        sChaveLcto = "LCT" & CStr(Cd_Lancamento)
                    End If
                    ' When the first item's tax situation is 0, the ICMS base takes that item's
                    ' VL_Total_Item_Nota. Otherwise the base keeps its "0" default. VL_ICMS holds
                    ' "0" on every path through this block.
                    If .Fields("CD_Sit_Trib_Item_Lancamento").Value = 0 Then
                        VL_BC_ICMS = .Fields("VL_Total_Item_Nota").Value
                    Else
                        VL_ICMS = 0
                    End If
                    ' Operation type 4 zeroes both values, overriding the assignment just above.
                    If .Fields("CD_Tipo_Operacao").Value = 4 Then
                        VL_BC_ICMS = 0
                        VL_ICMS = 0
                    End If
                    ' The infLctoFisSNota block carries the note-level data. Its values come from
                    ' MR's first row, plus the fixed values written at the end.
                    xtArquivoGerado.WriteStartElement("infLctoFisSNota")
                    xtArquivoGerado.WriteElementString("CHAVE_LCTO", sChaveLcto)
                    xtArquivoGerado.WriteElementString("CD_EMPRESA_MIVORIO_TRIBUTARIO", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                    xtArquivoGerado.WriteElementString("CD_LANCTO_FISCAL_Item", .Fields("CD_LANCAMENTO_FISCAL").Value)
                    If Not X_Agrupado Then
                        ' In grouped mode the document number and series come from the grouped
                        ' columns (NUM_Nota_Agrupada, NUM_Serie, NUM_Serie_Original) instead of
                        ' the per-note ones.
                        xtArquivoGerado.WriteElementString("NUM_DOCTO", .Fields("NUM_Nota").Value)
                    Else
                        xtArquivoGerado.WriteElementString("NUM_DOCTO", .Fields("NUM_Nota_Agrupada").Value)
                    End If
                    If Not X_Agrupado Then
                        ' SERIE is trimmed, while SERIE_ORIGINAL keeps the column value exactly as
                        ' stored, padding included.
                        xtArquivoGerado.WriteElementString("SERIE", Trim(.Fields("NUM_Serie_Nota_Fiscal").Value))
                        xtArquivoGerado.WriteElementString("SERIE_ORIGINAL", .Fields("NUM_Serie_Nota_Fiscal").Value)
                    Else
                        xtArquivoGerado.WriteElementString("SERIE", Trim(.Fields("NUM_Serie").Value))
                        xtArquivoGerado.WriteElementString("SERIE_ORIGINAL", .Fields("NUM_Serie_Original").Value)
                    End If
                    ' The species code "CFE" is sent as "CF". Any other code passes through
                    ' unchanged.
                    If .Fields("CD_Especie").Value = "CFE" Then
                        xtArquivoGerado.WriteElementString("ESPECIE", "CF")
                    Else
                        xtArquivoGerado.WriteElementString("ESPECIE", .Fields("CD_Especie").Value)
                    End If
                    xtArquivoGerado.WriteElementString("CD_CLIENTE", .Fields("CD_Entidade").Value)
                    xtArquivoGerado.WriteElementString("MODELO", .Fields("CD_Modelo_Nota").Value)
                    ' CDate parses the stored value with the current culture, and the result is
                    ' always rendered as yyyy-MM-dd whatever the culture is.
                    xtArquivoGerado.WriteElementString("DT_EMISSAO", Format(CDate(.Fields("DT_SAIDA").Value), "yyyy-MM-dd"))
                    ' Only operation type 2 sends the real exempt value, tax situation code and
                    ' relieved ICMS. Every other type sends "0" for all three.
                    If .Fields("CD_Tipo_Operacao").Value = 2 Then
                        xtArquivoGerado.WriteElementString("VL_ISENTAS", CStr(CDbl(.Fields("VL_Total_Item_Nota").Value)))
                    Else
                        xtArquivoGerado.WriteElementString("VL_ISENTAS", "0")
                    End If
                    If .Fields("CD_Tipo_Operacao").Value = 2 Then
                        xtArquivoGerado.WriteElementString("VL_SIT_TRIB", CStr(CDbl(.Fields("CD_Sit_Trib_Item_Lancamento").Value)))
                    Else
                        xtArquivoGerado.WriteElementString("VL_SIT_TRIB", "0")
                    End If
                    If .Fields("CD_Tipo_Operacao").Value = 2 Then
                        xtArquivoGerado.WriteElementString("VL_ICMS_DESONERADO", CStr(CDbl(.Fields("VL_ICMS_Desonerado").Value)))
                    Else
                        xtArquivoGerado.WriteElementString("VL_ICMS_DESONERADO", "0")
                    End If
                    xtArquivoGerado.WriteElementString("VL_ICMS", VL_ICMS)
                    xtArquivoGerado.WriteElementString("VL_BC_ICMS", VL_BC_ICMS)
                    If Not X_Agrupado Then
                        ' A non-grouped note whose X_Situacao is "A" gets STATUS "0", and any
                        ' other situation gets "1". Grouped notes always get "1".
                        If .Fields("X_Situacao").Value = "A" Then
                            xtArquivoGerado.WriteElementString("STATUS", "0")
                        Else
                            xtArquivoGerado.WriteElementString("STATUS", "1")
                        End If
                    Else
                        xtArquivoGerado.WriteElementString("STATUS", "1")
                    End If
                    xtArquivoGerado.WriteElementString("CD_MOTIVO", "0")
                    xtArquivoGerado.WriteElementString("CHAVE_NFE", .Fields("DS_Chave_Acesso").Value)
                    xtArquivoGerado.WriteElementString("OBSERVACAO", .Fields("TX_Obs_Lancamento_Fiscal").Value)
                    xtArquivoGerado.WriteElementString("VL_TOTAL_PRODUTOS", .Fields("VL_Total_Produtos").Value)
                    xtArquivoGerado.WriteElementString("VL_TOTAL_NOTA", .Fields("VL_Total_Nota").Value)
                    xtArquivoGerado.WriteElementString("VL_BC_ICMS_NOTA", .Fields("VL_Base_ICMS").Value)
                    xtArquivoGerado.WriteElementString("VL_ICMS_NOTA", .Fields("VL_Total_ICMS").Value)
                    xtArquivoGerado.WriteElementString("VL_TOTAL_DESCONTO", .Fields("VL_Total_Desconto").Value)
                    xtArquivoGerado.WriteElementString("VL_PIS", .Fields("VL_Total_PIS").Value)
                    xtArquivoGerado.WriteElementString("VL_COFINS", .Fields("VL_Total_COFINS").Value)
                    xtArquivoGerado.WriteElementString("VL_FRETE_NOTA", .Fields("VL_Total_Frete").Value)
                    ' Despite its name, this is a plain text element with the value "N" inside the
                    ' note block. It is not the main-supplier section written earlier.
                    xtArquivoGerado.WriteElementString("infLctoFisSFornPrinc", "N")
                    If Not IsDBNull(.Fields("DT_Cancel").Value) Then
                        xtArquivoGerado.WriteElementString("DT_CANCEL", .Fields("DT_Cancel").Value)
                    Else
                        xtArquivoGerado.WriteElementString("DT_CANCEL", "")
                    End If
                    If Not IsDBNull(.Fields("CD_Msg_SEFAZ_CANCEL").Value) Then
                        xtArquivoGerado.WriteElementString("COD_MSG_SEFAZ", .Fields("CD_Msg_SEFAZ_CANCEL").Value)
                    Else
                        xtArquivoGerado.WriteElementString("COD_MSG_SEFAZ", "")
                    End If
                    xtArquivoGerado.WriteElementString("UF", .Fields("UF_Saida").Value)
                    If Not X_Agrupado Then
                        xtArquivoGerado.WriteElementString("SITUACAO_TRIB", .Fields("CD_Situacao_Tributaria").Value)
                    Else
                        xtArquivoGerado.WriteElementString("SITUACAO_TRIB", "0")
                    End If
                    ' Operation type 2 is sent with presence indicator "0" and final-consumer "0".
                    ' Every other type gets "9" and "1".
                    If .Fields("CD_Tipo_Operacao").Value = 2 Then
                        xtArquivoGerado.WriteElementString("IND_PRESENCA", "0")
                    Else
                        xtArquivoGerado.WriteElementString("IND_PRESENCA", "9")
                    End If
                    If .Fields("CD_Tipo_Operacao").Value = 2 Then
                        xtArquivoGerado.WriteElementString("IND_CONSUMIDOR_FINAL", "0")
                    Else
                        xtArquivoGerado.WriteElementString("IND_CONSUMIDOR_FINAL", "1")
                    End If
                    xtArquivoGerado.WriteElementString("MOD_FRETE", "0")
                    xtArquivoGerado.WriteElementString("CD_TRANSPORTADORA", "0")
                    xtArquivoGerado.WriteElementString("NUM_CAIXA", .Fields("NUM_Caixa").Value)
                    xtArquivoGerado.WriteElementString("CHAVE_REF", sChaveLcto)
                End If
                ' These two fixed values close the note data, and the WriteEndElement that follows
                ' ends the block.
                xtArquivoGerado.WriteElementString("VL_TROCO", "0")
                xtArquivoGerado.WriteElementString("TP_EMISSAO", "NORMAL")
                xtArquivoGerado.WriteEndElement()
            End With
            frm_Principal.st_Status.Text = "Obtendo Impostos dos Produtos ..."
            Application.DoEvents()
            Dim rsImp As New ADODB.Recordset
            ' From here on, rsSecao is pointed at each new section recordset as it is created, so
            ' the Catch block closes the one that was open when an error happened.
            rsSecao = rsImp
            ' These are Strings, so the numeric differences assigned below are stored as
            ' culture-formatted text. That is why they go through the comma-to-dot Replace when
            ' written.
            Dim q_Desp_Acess As String = "0"
            Dim q_Desconto As String = "0"
            With rsImp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Not X_Agrupado Then
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_Impostos where CD_Lancamento_Fiscal = " & Cd_Lancamento
                Else
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_Impostos where CD_Lancamento_Fiscal = " & Cd_Lancamento & " Order by CD_Produto_Imposto"
                End If
                .Open(xProdutos, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                xProdutos = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ' When gross and net item totals match, neither adjustment applies, so
                        ' both are reset. Without the reset, values from the previous row would
                        ' carry over.
                        If .Fields("VL_Total_Item").Value = .Fields("VL_Total_Item_Liquido").Value Then
                            q_Desp_Acess = 0
                            q_Desconto = 0
                        End If
                        ' The difference is taken as net minus gross. Adjustment type 1 puts it in
                        ' the surcharge, and any other type puts it in the discount. For example,
                        ' gross 100 with net 95 and type 2 gives q_Desconto = -5, while net 110
                        ' with type 1 gives q_Desp_Acess = 10.
                        If .Fields("VL_Total_Item").Value <> .Fields("VL_Total_Item_Liquido").Value Then
                            If .Fields("CD_Tipo_Ajuste").Value = 1 Then
                                q_Desp_Acess = .Fields("VL_Total_Item_Liquido").Value - .Fields("VL_Total_Item").Value
                                q_Desconto = 0
                            Else
                                q_Desconto = .Fields("VL_Total_Item_Liquido").Value - .Fields("VL_Total_Item").Value
                                q_Desp_Acess = 0
                            End If
                        End If
                        ' x_Contador numbers the tax items on its own, so the count is unaffected
                        ' by q_NumLct's use in the other sections.
                        x_Contador += 1
                        xtArquivoGerado.WriteStartElement("infCorpoSItens")
                        xtArquivoGerado.WriteAttributeString("N_Item", CStr(x_Contador))
                        xtArquivoGerado.WriteStartElement("CD_CFOP")
                        xtArquivoGerado.WriteElementString("CD_EMPRESA_MIVORIO_TRIBUTARIO", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                        xtArquivoGerado.WriteElementString("CD_LANCTO_FISCAL_Item", .Fields("CD_LANCAMENTO_FISCAL").Value)
                        xtArquivoGerado.WriteElementString("CHAVE_LCTO", sChaveLcto)
                        ' The fiscal code is the CFOP without dots plus a suffix chosen by the tax
                        ' situation. Situation 0 appends the IPI framing code, 1 or 2 append the
                        ' exemption code, and any other value appends nothing. All asterisks are
                        ' then stripped, so "5.102" with exemption code "*12" becomes "510212".
                        sCodFiscal = Replace(.Fields("S_CD_CFOP").Value, ".", "")
                        Select Case .Fields("CD_Situacao_Tributaria").Value
                            Case 0
                                sCodFiscal = sCodFiscal & .Fields("Cd_Enquadramento_Legal_IPI").Value
                            Case 1
                                sCodFiscal = sCodFiscal & .Fields("CD_Trib_Diferenciada_Isencao").Value
                            Case 2
                                sCodFiscal = sCodFiscal & .Fields("CD_Trib_Diferenciada_Isencao").Value
                        End Select
                        sCodFiscal = Replace(sCodFiscal, "*", "")
                        xtArquivoGerado.WriteElementString("COD_FISCAL", sCodFiscal)
                        xtArquivoGerado.WriteElementString("TP_ITEM", "1")
                        ' Format applies the current culture, and the Replace turns a comma
                        ' decimal separator into a dot. Under a comma-decimal culture, 12.5
                        ' formats to "12,50" and is sent as "12.50".
                        xtArquivoGerado.WriteElementString("QTD_PROD", Replace(Format(CDbl(.Fields("QT_Item").Value), "#,##0.00"), ",", "."))
                        ' The date comes from MR's current row, not from this recordset, so every
                        ' tax item carries the note's exit date.
                        xtArquivoGerado.WriteElementString("S_DT_ENTRADA", Format(CDate(MR.Fields("DT_SAIDA").Value), "yyyy-MM-dd"))
                        xtArquivoGerado.WriteElementString("VALOR_TOTAL", Replace(Format(CDbl(.Fields("VL_Total_Item_Liquido").Value), "#,##0.00"), ",", "."))
                        xtArquivoGerado.WriteElementString("VALOR_BRUTO", Replace(Format(CDbl(.Fields("VL_Total_Item").Value), "#,##0.00"), ",", "."))
                        xtArquivoGerado.WriteElementString("VALOR_UNITARIO", Replace(Format(CDbl(.Fields("VL_Unitario_Item").Value), "#,##0.00"), ",", "."))
                        ' These are the surcharge and discount computed above, already stored as
                        ' text. Only the separator is swapped, and no fixed number of decimals is
                        ' applied.
                        xtArquivoGerado.WriteElementString("VALOR_A_MAIOR", Replace(q_Desp_Acess, ",", "."))
                        xtArquivoGerado.WriteElementString("VALOR_A_MENOR", Replace(q_Desconto, ",", "."))
                        xtArquivoGerado.WriteElementString("VALOR_OUTRAS", "0")
                        ' The product code is the only nullable field checked in this block. It is
                        ' written as an empty element when absent.
                        If Not IsDBNull(.Fields("CD_Produto").Value) Then
                            xtArquivoGerado.WriteElementString("CD_PRODUTO", .Fields("CD_Produto").Value)
                        Else
                            xtArquivoGerado.WriteElementString("CD_PRODUTO", "")
                        End If
                        xtArquivoGerado.WriteEndElement()
                        xtArquivoGerado.WriteEndElement()
                        .MoveNext()
                    Loop
                End If
                .Close()
                rsImp = Nothing
            End With

            frm_Principal.st_Status.Text = "Obtendo Parcelas  ..."
            Application.DoEvents()
            Dim rsParc As New ADODB.Recordset
            ' The installment recordset replaces the tax recordset as the one the Catch block will
            ' close.
            rsSecao = rsParc
            With rsParc
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Not X_Agrupado Then
                    ' Both branches build the same query, so grouped mode reads the same
                    ' installments.
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Parcelas Where Cd_Lancamento = " & Cd_Lancamento
                Else
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Parcelas Where Cd_Lancamento = " & Cd_Lancamento
                End If
                .Open(xProdutos, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                xProdutos = String.Empty
                ' The totals element is written once, from the first row's invoice number and
                ' value. The loop that follows then writes one det_infCorpoSParc element per
                ' installment, starting from that same first row.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    xtArquivoGerado.WriteStartElement("infCorpoSParc")
                    xtArquivoGerado.WriteStartElement("det_infCorpoSParcTotal")
                    xtArquivoGerado.WriteElementString("CD_MOD_DOCTO_FISCAL", .Fields("NUM_Fatura").Value)
                    xtArquivoGerado.WriteElementString("VALOR", Replace(Format(CDbl(.Fields("VL_Fatura").Value), "#,##0.00"), ",", "."))
                    xtArquivoGerado.WriteEndElement()
                    Do While Not .EOF
                        xtArquivoGerado.WriteStartElement("det_infCorpoSParc")
                        ' Each installment is labelled with its duplicate number over the total
                        ' row count, so the second of three is "2/3".
                        xtArquivoGerado.WriteElementString("CD_MOD_DOCTO_FISCAL", .Fields("NUM_Duplicata").Value & "/" & .RecordCount)
                        ' Unlike the other dates, this one uses yyyy/MM/dd. In .NET custom
                        ' formats, "/" stands for the current culture's date separator.
                        xtArquivoGerado.WriteElementString("DT_VENC_PARC", Format(CDate(.Fields("DT_Vencimento_Parcela").Value), "yyyy/MM/dd"))
                        xtArquivoGerado.WriteElementString("VALOR", Replace(Format(CDbl(.Fields("VL_Parcela").Value), "#,##0.00"), ",", "."))
                        xtArquivoGerado.WriteEndElement()
                        .MoveNext()
                    Loop
                    xtArquivoGerado.WriteEndElement()
                End If
                .Close()
                rsParc = Nothing
            End With

            frm_Principal.st_Status.Text = "Obtendo Itens dos Produtos do Lançamento ..."
            Application.DoEvents()
            Dim MRT As New ADODB.Recordset
            rsSecao = MRT
            ' These Strings are initialised from the integer 0, so each starts as "0". Like the
            ' tax section, they later hold culture-formatted differences.
            Dim VL_DMCR_SCTC As String = 0
            Dim VL_DESC_SCTC As String = 0
            Dim VL_BC_ICMS_ST As String = 0
            Dim VL_ICMS_ST As String = 0
            With MRT
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Not X_Agrupado Then
                    ' This reads the same view and filter as MR, but ordered by item, and in
                    ' grouped mode first by product type. It produces one infCorpoSProdutos block
                    ' per row.
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_produtos where Tp_Produto <> '  ' and Cd_Lancamento_Fiscal = " & Cd_Lancamento & " Order by CD_Item_Lancamento_Fiscal"
                Else
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_produtos where Tp_Produto <> '  ' and Cd_Lancamento_Fiscal = " & Cd_Lancamento & " Order by Tp_Produto, CD_Item_Lancamento_Fiscal"
                End If
                .Open(xProdutos, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                xProdutos = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ' This is the same surcharge/discount split as the tax section, but
                        ' measured against VL_Total_Item_Nota. For example, gross 50 with note
                        ' total 45 and adjustment type 2 gives VL_DESC_SCTC = -5.
                        If .Fields("VL_Total_Item").Value = .Fields("VL_Total_Item_Nota").Value Then
                            VL_DMCR_SCTC = 0
                            VL_DESC_SCTC = 0
                        End If
                        If .Fields("VL_Total_Item").Value <> .Fields("VL_Total_Item_Nota").Value Then
                            If .Fields("CD_Tipo_Ajuste").Value = 1 Then
                                VL_DMCR_SCTC = .Fields("VL_Total_Item_Nota").Value - .Fields("VL_Total_Item").Value
                                VL_DESC_SCTC = 0
                            Else
                                VL_DESC_SCTC = .Fields("VL_Total_Item_Nota").Value - .Fields("VL_Total_Item").Value
                                VL_DMCR_SCTC = 0
                            End If
                        End If
                        ' When the item's tax situation is 0, the base takes the item's note
                        ' total. Otherwise the base is zero. The ICMS value is "0" in both cases.
                        If .Fields("CD_Sit_Trib_Item_Lancamento").Value = 0 Then
                            VL_BC_ICMS_ST = .Fields("VL_Total_Item_Nota").Value
                            VL_ICMS_ST = 0
                        Else
                            VL_ICMS_ST = 0
                            VL_BC_ICMS_ST = 0
                        End If
                        ' q_NumLct was reset after the supplier items, so products are numbered
                        ' from 1. CD_TP_LANCTO_FISCAL repeats that number.
                        q_NumLct += 1
                        xtArquivoGerado.WriteStartElement("infCorpoSProdutos")
                        xtArquivoGerado.WriteAttributeString("N_Item", CStr(q_NumLct))
                        xtArquivoGerado.WriteStartElement("det_infCorpoSProdutos")
                        xtArquivoGerado.WriteElementString("CD_EMPRESA_MIVORIO_TRIBUTARIO", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                        xtArquivoGerado.WriteElementString("CD_LANCTO_FISCAL_Item", .Fields("CD_LANCAMENTO_FISCAL").Value)
                        xtArquivoGerado.WriteElementString("CHAVE_LCTO", sChaveLcto)
                        ' As with the tax items, the date comes from MR's first row and not from
                        ' this product row.
                        xtArquivoGerado.WriteElementString("S_DT_ENTRADA", Format(CDate(MR.Fields("DT_SAIDA").Value), "yyyy-MM-dd"))
                        xtArquivoGerado.WriteElementString("CD_TP_LANCTO_FISCAL", CStr(q_NumLct))
                        xtArquivoGerado.WriteElementString("CD_FORNEC", .Fields("CD_Fornecedor").Value)
                        ' This is the same fiscal-code composition as COD_FISCAL in the tax
                        ' section: CFOP without dots, a suffix by tax situation, then asterisks
                        ' removed.
                        sCodFiscal = Replace(.Fields("S_CD_CFOP").Value, ".", "")
                        Select Case .Fields("CD_Situacao_Tributaria").Value
                            Case 0
                                sCodFiscal = sCodFiscal & .Fields("Cd_Enquadramento_Legal_IPI").Value
                            Case 1
                                sCodFiscal = sCodFiscal & .Fields("CD_Trib_Diferenciada_Isencao").Value
                            Case 2
                                sCodFiscal = sCodFiscal & .Fields("CD_Trib_Diferenciada_Isencao").Value
                        End Select
                        sCodFiscal = Replace(sCodFiscal, "*", "")
                        xtArquivoGerado.WriteElementString("CD_CFOP", sCodFiscal)
                        xtArquivoGerado.WriteElementString("SITUACAO_TRIB_ITEM", .Fields("CD_Sit_Trib_ICMS").Value)
                        xtArquivoGerado.WriteElementString("CNPJ_CPF", .Fields("NUM_CNPJ_CPF").Value)
                        ' Quantities and values in this section use three decimals, where the tax
                        ' section used two.
                        xtArquivoGerado.WriteElementString("QTD_ITEM", Replace(Format(CDbl(.Fields("QT_Item_Venda").Value), "#,##0.000"), ",", "."))
                        ' The unit value is derived as note total divided by sale quantity, not
                        ' read from a column. A total of 10 over a quantity of 4 gives 2.5, sent
                        ' as "2.500".
                        xtArquivoGerado.WriteElementString("VL_UNITARIO", Replace(Format(CDbl(.Fields("VL_Total_Item_Nota").Value) / CDbl(.Fields("QT_Item_Venda").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("VL_TOTAL_ITEM", Replace(Format(CDbl(.Fields("VL_Total_Item_Nota").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("VL_BRUTO_ITEM", Replace(Format(CDbl(.Fields("VL_Total_Item").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("QTD_PROD_NOTA", Replace(Format(CDbl(.Fields("QT_Item").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("VL_UNITARIO_ITEM", Replace(Format(CDbl(.Fields("VL_Unitario_Item").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("VALOR_A_MAIOR_ITEM", Replace(VL_DMCR_SCTC, ",", "."))
                        xtArquivoGerado.WriteElementString("VALOR_A_MENOR_ITEM", Replace(VL_DESC_SCTC, ",", "."))
                        xtArquivoGerado.WriteElementString("SIT_TRIB_ITEM", Replace(Format(CDbl(.Fields("CD_Sit_Trib_Item_Lancamento").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("PC_ICMS", Replace(Format(CDbl(.Fields("S_PC_ICMS_Item").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("VL_ICMS_DESONERADO", Replace(Format(CDbl(.Fields("VL_ICMS_Desonerado").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("VALOR_ICMS", Replace(VL_ICMS_ST, ",", "."))
                        xtArquivoGerado.WriteElementString("VALOR_BASE_ICMS", Replace(VL_BC_ICMS_ST, ",", "."))
                        xtArquivoGerado.WriteElementString("VALOR_ISENTO", "0")
                        xtArquivoGerado.WriteElementString("VL_OUTRAS_ITEM", "0")
                        xtArquivoGerado.WriteElementString("VL_BC_IPI_ITEM", "0")
                        xtArquivoGerado.WriteElementString("PC_IPI_ITEM", "0")
                        xtArquivoGerado.WriteElementString("VL_IPI_ITEM", "0")
                        xtArquivoGerado.WriteElementString("VL_BC_PIS", Replace(Format(CDbl(.Fields("VL_Base_PIS").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("PC_PIS", Replace(Format(CDbl(.Fields("PC_Aliquota_PIS").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("VL_PIS_ITEM", Replace(Format(CDbl(.Fields("VL_PIS_Item").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("VL_ICMS_NOTA", "0")
                        xtArquivoGerado.WriteElementString("VL_COFINS_ITEM", Replace(Format(CDbl(.Fields("VL_Total_COFINS").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("CST_PIS", .Fields("CD_CST_PIS").Value)
                        xtArquivoGerado.WriteElementString("CST_COFINS", .Fields("CD_CST_COFINS").Value)
                        xtArquivoGerado.WriteElementString("NBS", "")
                        ' CST is left empty when the item has no PIS value. Otherwise it repeats
                        ' the item's ICMS situation code.
                        If .Fields("VL_PIS_Item").Value = 0 Then
                            xtArquivoGerado.WriteElementString("CST", "")
                        Else
                            xtArquivoGerado.WriteElementString("CST", .Fields("CD_Sit_Trib_ICMS").Value)
                        End If
                        xtArquivoGerado.WriteElementString("CD_TP_SERVICO", "")
                        ' These two totals are not passed through Format, so their decimal places
                        ' are whatever the implicit conversion of the stored value produces.
                        xtArquivoGerado.WriteElementString("VL_PIS_TOTAL", Replace(.Fields("VL_Total_PIS").Value, ",", "."))
                        xtArquivoGerado.WriteElementString("VL_FRETE_ITEM", Replace(.Fields("VL_Total_Frete").Value, ",", "."))
                        xtArquivoGerado.WriteElementString("COD_CATEGORIA_ATIVO", "0")
                        xtArquivoGerado.WriteElementString("COD_SUBCLASSE", "0")
                        xtArquivoGerado.WriteElementString("STATUS_ITEM_NOTA", "0")
                        ' The product's active flag maps True to "1". Any other value maps to "0".
                        If .Fields("X_Produto_Ativo").Value = True Then
                            xtArquivoGerado.WriteElementString("STATUS_ITEM_PROD", "1")
                        Else
                            xtArquivoGerado.WriteElementString("STATUS_ITEM_PROD", "0")
                        End If
                        xtArquivoGerado.WriteEndElement()
                        xtArquivoGerado.WriteEndElement()
                        .MoveNext()
                    Loop
                End If
                .Close()
                rsFornecedoresItens = Nothing
            End With

            frm_Principal.st_Status.Text = "Obtendo Rateios ..."
            Application.DoEvents()
            Dim rsRat As New ADODB.Recordset
            rsSecao = rsRat
            With rsRat
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Not X_Agrupado Then
                    ' The apportionment rows are ordered by item, and in grouped mode also by cost
                    ' centre. Each row becomes one infLctoFisSCTC block.
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_Rateios Where Cd_Lancamento = " & Cd_Lancamento & " Order by CD_Item_Lancamento_Fiscal"
                Else
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_Rateios Where Cd_Lancamento = " & Cd_Lancamento & " Order by CD_Item_Lancamento_Fiscal, Cd_Centro_Custo"
                End If
                .Open(xProdutos, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                xProdutos = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ' q_Fornecedores numbers the apportionment blocks. It is used for nothing
                        ' else in this method.
                        q_Fornecedores += 1
                        xtArquivoGerado.WriteStartElement("infLctoFisSCTC")
                        xtArquivoGerado.WriteAttributeString("N_Item", CStr(q_Fornecedores))
                        xtArquivoGerado.WriteStartElement("det_infLctoFisSCTC")
                        xtArquivoGerado.WriteElementString("CD_EMPRESA_MIVORIO_TRIBUTARIO", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                        xtArquivoGerado.WriteElementString("CD_LANCTO_FISCAL_Item", .Fields("CD_LANCAMENTO_FISCAL").Value)
                        xtArquivoGerado.WriteElementString("CHAVE_LCTO", sChaveLcto)
                        xtArquivoGerado.WriteElementString("S_DT_ENTRADA", Format(CDate(MR.Fields("DT_SAIDA").Value), "yyyy-MM-dd"))
                        xtArquivoGerado.WriteElementString("CD_TP_LANCTO_FISCAL", CStr(q_Fornecedores))
                        xtArquivoGerado.WriteElementString("CD_FORNEC", .Fields("CD_Fornecedor").Value)
                        sCodFiscal = Replace(.Fields("S_CD_CFOP").Value, ".", "")
                        Select Case .Fields("CD_Situacao_Tributaria").Value
                            Case 0
                                sCodFiscal = sCodFiscal & .Fields("Cd_Enquadramento_Legal_IPI").Value
                            Case 1
                                sCodFiscal = sCodFiscal & .Fields("CD_Trib_Diferenciada_Isencao").Value
                            Case 2
                                sCodFiscal = sCodFiscal & .Fields("CD_Trib_Diferenciada_Isencao").Value
                        End Select
                        sCodFiscal = Replace(sCodFiscal, "*", "")
                        xtArquivoGerado.WriteElementString("CD_CFOP", sCodFiscal)
                        ' Both the account total and the cost-centre value are taken from the same
                        ' VL_Total_Item_Nota column.
                        xtArquivoGerado.WriteElementString("VL_TOTAL_CONTA", Replace(Format(CDbl(.Fields("VL_Total_Item_Nota").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("VL_CENTRO_CUSTO", Replace(Format(CDbl(.Fields("VL_Total_Item_Nota").Value), "#,##0.000"), ",", "."))
                        xtArquivoGerado.WriteElementString("QTD_ITEM", "1")
                        ' The subcentre code is written twice, once as the account and once as
                        ' NUM_PARCELAS_CTB.
                        xtArquivoGerado.WriteElementString("CD_CONTA", .Fields("Cd_Subcentro_Custo").Value)
                        ' The percentage and value are converted with the implicit culture
                        ' formatting and then have their comma swapped for a dot, with no fixed
                        ' decimals applied.
                        xtArquivoGerado.WriteElementString("PCT_RATEIO", Replace(.Fields("PC_Rateio").Value, ",", "."))
                        xtArquivoGerado.WriteElementString("VL_RATEIO", Replace(.Fields("VL_Rateio").Value, ",", "."))
                        xtArquivoGerado.WriteElementString("NUM_PARCELAS_CTB", .Fields("Cd_Subcentro_Custo").Value)
                        xtArquivoGerado.WriteElementString("PC_ICMS_RATEIO", Replace(.Fields("PC_ICMS_Rateio").Value, ",", "."))
                        xtArquivoGerado.WriteElementString("VL_ICMS_RATEIO", Replace(.Fields("VL_ICMS_Rateio").Value, ",", "."))
                        xtArquivoGerado.WriteElementString("VL_CONT_PIS", "0")
                        xtArquivoGerado.WriteElementString("VL_CONT_COFINS", "0")
                        ' A row without a cost centre still gets an empty CD_CCUSTO element, so
                        ' every block has the same element list.
                        If Not IsDBNull(.Fields("Cd_Centro_Custo").Value) Then
                            xtArquivoGerado.WriteElementString("CD_CCUSTO", .Fields("Cd_Centro_Custo").Value)
                        Else
                            xtArquivoGerado.WriteElementString("CD_CCUSTO", "")
                        End If
                        xtArquivoGerado.WriteEndElement()
                        xtArquivoGerado.WriteEndElement()
                        .MoveNext()
                    Loop
                End If
                .Close()
                rsRat = Nothing
            End With

            frm_Principal.st_Status.Text = "Obtendo Produtos dos Lançamentos CTB ..."
            Application.DoEvents()
            Dim rsCTBProd As New ADODB.Recordset
            rsSecao = rsCTBProd
            With rsCTBProd
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Not X_Agrupado Then
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_CTB where CD_Lancamento_Fiscal = " & Cd_Lancamento
                Else
                    ' In grouped mode the accounting rows are ordered by item and account. Each
                    ' row becomes one infCorpoSCTB block numbered by q_Produtos.
                    xProdutos = "Select * from vi_Lancamentos_Fiscais_Sai_Itens_CTB where CD_Lancamento_Fiscal = " & Cd_Lancamento & " Order by CD_Item_Lancamento_Fiscal, CD_Conta"
                End If
                .Open(xProdutos, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                xProdutos = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        q_Produtos += 1
                        xtArquivoGerado.WriteStartElement("infCorpoSCTB")
                        xtArquivoGerado.WriteAttributeString("N_Item", CStr(q_Produtos))
                        xtArquivoGerado.WriteStartElement("det_infCorpoSCTB")
                        xtArquivoGerado.WriteElementString("CD_EMPRESA_MIVORIO_TRIBUTARIO", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                        xtArquivoGerado.WriteElementString("CD_LANCTO_FISCAL_Item", .Fields("CD_LANCAMENTO_FISCAL").Value)
                        xtArquivoGerado.WriteElementString("CHAVE_LCTO", sChaveLcto)
                        xtArquivoGerado.WriteElementString("S_DT_ENTRADA", Format(CDate(MR.Fields("DT_SAIDA").Value), "yyyy-MM-dd"))
                        xtArquivoGerado.WriteElementString("CD_TP_LANCTO_FISCAL", CStr(q_Produtos))
                        xtArquivoGerado.WriteElementString("CD_FORNEC", .Fields("CD_Fornecedor").Value)
                        sCodFiscal = Replace(.Fields("S_CD_CFOP").Value, ".", "")
                        Select Case .Fields("CD_Situacao_Tributaria").Value
                            Case 0
                                sCodFiscal = sCodFiscal & .Fields("Cd_Enquadramento_Legal_IPI").Value
                            Case 1
                                sCodFiscal = sCodFiscal & .Fields("CD_Trib_Diferenciada_Isencao").Value
                            Case 2
                                sCodFiscal = sCodFiscal & .Fields("CD_Trib_Diferenciada_Isencao").Value
                        End Select
                        sCodFiscal = Replace(sCodFiscal, "*", "")
                        xtArquivoGerado.WriteElementString("CD_CFOP", sCodFiscal)
                        ' The element named VL_COFINS_ITEM carries the account total
                        ' VL_Total_Conta, with two decimals.
                        xtArquivoGerado.WriteElementString("VL_COFINS_ITEM", Replace(Format(CDbl(.Fields("VL_Total_Conta").Value), "#,##0.00"), ",", "."))
                        xtArquivoGerado.WriteElementString("CTB_CD_CONTA", .Fields("CD_Conta").Value)
                        xtArquivoGerado.WriteElementString("CTB_PCT_RAT", Replace(.Fields("Pc_Rateio").Value, ",", "."))
                        xtArquivoGerado.WriteElementString("CTB_CD_CCUSTO_RAT", .Fields("CD_Centro_Custo_Rateio").Value)
                        xtArquivoGerado.WriteElementString("VL_BC_PIS", Replace(Format(CDbl(.Fields("VL_Base_PIS").Value), "#,##0.00"), ",", "."))
                        xtArquivoGerado.WriteElementString("VL_PIS_ITEM", Replace(Format(CDbl(.Fields("VL_PIS_Conta").Value), "#,##0.00"), ",", "."))
                        xtArquivoGerado.WriteElementString("CTB_VL_IPI", "0")
                        xtArquivoGerado.WriteElementString("CTB_VL_ICMS_ST", "0")
                        ' The note's access key is read from MR's first row. This is the last read
                        ' of MR.
                        xtArquivoGerado.WriteElementString("CTB_NUM_NOTA_FISCAL", MR.Fields("DS_Chave_Acesso").Value)
                        xtArquivoGerado.WriteElementString("CTB_CD_CCUSTO", "")
                        xtArquivoGerado.WriteElementString("CD_RECEITA", "")
                        xtArquivoGerado.WriteEndElement()
                        xtArquivoGerado.WriteEndElement()
                        .MoveNext()
                    Loop
                End If
                .Close()
                rsCTBProd = Nothing
            End With
            ' This closes the root element. Close then flushes and releases XmlGerado.xml, which
            ' is required before the file can be reopened for reading just below.
            xtArquivoGerado.WriteEndElement()
            xtArquivoGerado.Close()
            ' MR can only be closed now, because every section up to the accounting one read from
            ' it.
            MR.Close()
            MR = Nothing
            Dim sArquivoXml As String = ""
            ' The generated file is read back whole and parsed. The root element of that document
            ' is what the web service receives.
            Dim sr As StreamReader = File.OpenText(My.Application.Info.DirectoryPath & "\XmlGerado.xml")
            sArquivoXml = sr.ReadToEnd()
            sr.Close()
            Dim xmlReturnDocument As New XmlDocument
            xmlReturnDocument.LoadXml(sArquivoXml)
            Dim XMLNo As System.Xml.XmlNode = xmlReturnDocument.DocumentElement
            ' The SOAP header carries the token from Variaveis.CodTkWs, and the service address
            ' comes from Variaveis.Ds_Endereco_WebService, so both must be set before this method
            ' runs.
            Dim Header As New nMivorioTributario.ValidationSoapHeader
            Header.DevToken = Variaveis.CodTkWs
            Dim DM_Lct As New nMivorioTributario.Integracao_Mivorio_Tributario
            DM_Lct.ValidationSoapHeaderValue = Header
            DM_Lct.Url = Variaveis.Ds_Endereco_WebService
            frm_Principal.st_Status.Text = "Enviando Lançamentos Fiscais ..."
            Application.DoEvents()
            ' The service replies with a single string. Only its prefix and a fixed slice of it
            ' are interpreted below.
            sRetorno = DM_Lct.Lancamentos_Fiscal_Saidas(XMLNo)
            ' Success is recognised only by the reply's first two characters being "OK".
            ' Characters 20 to 39 of the reply are treated as the note number, both for the
            ' message and for the update.
            If Mid(sRetorno, 1, 2) = "OK" Then
                ' The message box appears only for a single export, so batch callers are not
                ' stopped for every entry.
                If X_Exportacao_Unica Then
                    Dim sRet As MsgBoxResult = MsgBox("Nota " & Mid(sRetorno, 20, 20), MsgBoxStyle.Information, My.Application.Info.Title)
                End If
                ' Only non-grouped exports write back to the database. Grouped exports leave
                ' X_Fatura_Gerada untouched.
                If Not X_Agrupado Then
                    frm_Principal.st_Status.Text = "Exportando Lancamentos Fiscais para o Mivorio ..."
                    Application.DoEvents()
                    ' This marks X_Fatura_Gerada = 1 on the entry with this id whose note number
                    ' matches the slice taken from the reply. Quotes are doubled to keep the slice
                    ' inside its SQL literal, and an entry whose number does not match is not
                    ' updated.
                    Dim rsFatura As ADODB.Recordset = ConexaoBd.CnBanco.Execute("Update Lancamento_Fiscal Set X_Fatura_Gerada = 1 where NUM_Nota_Fiscal = '" & Replace(Mid(sRetorno, 20, 20), "'", "''") & "' And CD_Lancamento_Fiscal = " & CStr(Cd_Lancamento))
                End If
            Else
                ' Any reply not starting with "OK" is passed in full to Trata_Erros, together with
                ' a fixed prefix.
                Call Procedures.Trata_Erros("Houve erro do Mivorio " & sRetorno, "")
            End If
            frm_Principal.st_Status.Text = "Pronto...               "
            Application.DoEvents()
            ' Loading_Fim pairs with the Loading_Inicia call at the start, on the normal path.
            Call Procedures.Loading_Fim(False)
        Catch ex As Exception
            ' The writer may already be closed, or left in the middle of an element, so errors
            ' from closing it are caught and ignored. This lets the recordset cleanup below still
            ' run.
            Try
                xtArquivoGerado.Close()
                xtArquivoGerado = Nothing
            Catch erro As Exception
            End Try
            ' This closes the section recordset open at the time of the error, and then MR,
            ' through Fechar_Recordset.
            Call Fechar_Recordset(rsSecao)
            Call Fechar_Recordset(MR)
            ' The report includes the method name and the last service reply. The reply is still
            ' empty when the failure happened before the service call.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Método : " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & "Retorno: " & sRetorno, "")
        End Try
    End Sub
#End Region
End Class
