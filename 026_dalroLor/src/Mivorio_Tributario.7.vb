' Exports one fiscal entry of purchases and services as an XML file and, when asked, sends that
' file to a SOAP web service. A single Sub drives everything. It opens the entry's row, writes a
' root element, then walks a fixed series of sections, most switched on by flags on that row. Each
' section opens its own recordset filtered by Cd_Lancamento, writes elements for its rows and
' closes it. The considerations row stays open across later sections. Only after the writer is
' closed is the file read back, parsed and passed to the service, whose "OK" reply removes a
' matching row in LECTOFISCALENT_ARQUIVO.
Imports ADODB
Imports System.IO
Imports System.Xml

Partial Public Class Mivorio_Tributario
    ''' <summary>
    ''' Cd_Lancamento is an Integer, so concatenating it into the queries adds only digits and a
    ''' sign. X_Integracao_WebService decides two things: whether the general data section writes
    ''' anything, and whether the finished file is uploaded. With it False the XML file is still
    ''' produced on disk and nothing is sent. X_Exportacao_Unica only controls the success message
    ''' box, so a caller looping over many entries can pass False and avoid one dialog per entry.
    ''' </summary>
    Public Sub LctoFisEnt_Compras(ByVal Cd_Lancamento As Integer, ByVal X_Exportacao_Unica As Boolean, ByVal X_Integracao_WebService As Boolean)
        ' Declared outside the Try so the Catch can reach it and release the file. It starts as
        ' Nothing, so if the failure happens before the writer exists, the Catch's Close call
        ' throws and that is swallowed by the inner Try.
        Dim Arquivo As System.Xml.XmlTextWriter = Nothing

        ' Kept outside the Try so the Catch can append the service reply to the error text; it
        ' stays empty when the failure comes before the service call.
        Dim Retorno As String = ""
        ' Shared scratch value rebuilt from scratch for each row in every section that builds a
        ' supplier name, so nothing carries over from one row to the next.
        Dim x_Nome_Fornecedor As String = ""

        Try
            ' The writer is created inside the Try, so a failure here, such as a missing
            ' Integradores\Tributario folder, is reported by the Catch below. Each run truncates and
            ' rewrites the same file, which is read back later for the web service call.
            ' Encoding.UTF8 writes a byte-order mark that File.OpenText recognises when reading it
            ' back.
            Arquivo = New System.Xml.XmlTextWriter(My.Application.Info.DirectoryPath & "\Integradores\Tributario\nMivorioTributarioExport.xml", System.Text.Encoding.UTF8)

            Dim doc As New XmlDocument

            ' Running row numbers written as an attribute on each repeated element, each
            ' incremented before use so numbering starts at 1. XCont_Itn serves two item sections
            ' and is reset to 0 between them; the other counters belong to a single section each.
            Dim XCont_Itn As Long = 0
            Dim XCont_Lct As Long = 0
            Dim XCont_Prd As Long = 0
            Dim XCont_Grv As Long = 0
            Dim XCont_Pgt As Long = 0

            Dim Rec_Nota As ADODB.Recordset
            Dim Rec_Dados As ADODB.Recordset

            Dim rsRegistro52 As ADODB.Recordset
            Dim rsRegistro54 As ADODB.Recordset
            Dim rsRegistro56 As ADODB.Recordset
            Dim rsRegistro58 As ADODB.Recordset
            Dim rsRegistro59 As ADODB.Recordset
            Dim rsRegistro73 As ADODB.Recordset
            Dim rsRegistro75 As ADODB.Recordset

            Dim Sql As String

            ' Filled from the considerations row and repeated in every row of the later sections;
            ' it stays empty when there is no considerations row.
            Dim XCodigo_ObsFisco As String
            Dim x_PisRec_Itens As String
            Dim x_CofinsRec_Itens As String

            ' Typed as String but assigned numbers, so VB converts implicitly; a Double such as
            ' 12.5 becomes text using the current culture's decimal separator.
            Dim Vl_Isentas As String
            Dim Vl_Outras As String

            ' Per-row results of the item detail section, held as text in the same way as
            ' Vl_Isentas and Vl_Outras.
            Dim Vl_Isentas_Itn As String
            Dim Vl_Outras_Itn As String
            Dim Vl_Contabil_Itn As String
            Dim Vl_Aliquota_III As String

            ' Used only on the upload path to read the finished file back into a string.
            Dim re As System.IO.StreamReader

            Dim Ds_XmlRetorno As String

            Dim NodeXml As System.Xml.XmlNode

            ' Holds the entry's own row for the whole run, because every section's on/off flag is
            ' read from it; it is closed only after all sections are written.
            Dim RsLct As ADODB.Recordset

            ' All seven section recordsets are created up front, but each is opened only if its
            ' section runs; a section whose flag is off leaves its object unopened.
            rsRegistro52 = New ADODB.Recordset
            rsRegistro54 = New ADODB.Recordset
            rsRegistro56 = New ADODB.Recordset
            rsRegistro58 = New ADODB.Recordset
            rsRegistro59 = New ADODB.Recordset
            rsRegistro73 = New ADODB.Recordset
            rsRegistro75 = New ADODB.Recordset

            ' The status label is set and DoEvents is called so the label repaints during this
            ' long synchronous export. DoEvents also lets the form process other input while the
            ' export runs.
            frm_Principal.st_Status.Text = "Exportação do Lançamento fiscal de ENTRADA de NOTAS DE COMPRAS/SERVIÇOS, Aguarde..."
            Application.DoEvents()

            RsLct = New ADODB.Recordset
            With RsLct
                ' A client-side cursor makes RecordCount the real row count. With a server-side
                ' cursor ADO can report -1, which the test below would treat as a missing entry.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' This query filters by company and by Cd_Lancamento. The EX_ flags that
                ' switch each section on or off are read from the current row of RsLct, which is
                ' this entry's row.
                Sql = "SELECT * FROM LECTOFISCALENTRADA " & _
                       "WHERE LECTOFISCALENTRADA.CD_EMPRESA='" & Codigo_Empresa & "' " & _
                       "AND LECTOFISCALENTRADA.CD_LANCAMENTO = " & Cd_Lancamento
                ' Opened read-only. With a client-side cursor ADO supplies a static cursor
                ' whatever type is requested, so the rows are a snapshot taken at Open.
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                ' Sql is cleared after every Open, and each section assigns its own query before
                ' opening, so no query text leaks from one section into the next.
                Sql = String.Empty
                ' With no row for this entry, the export ends before Loading_Inicia, so there is
                ' no loading state to end.
                If .RecordCount <= 0 Then
                    ' The writer already created the file, so leaving here closes it with nothing
                    ' written and leaves an empty export file in place.
                    Dim Resposta1 As MsgBoxResult = MsgBox("Integração TMS: LCTO.FISCAL - NÃO EXISTE !!! ", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    RsLct = Nothing
                    Arquivo.Close()
                    Exit Sub
                End If
            End With

            ' Starts the loading state that is ended by Loading_Fim just before the normal exit.
            Call Loading_Inicia(False)
            ' Writes the XML declaration; its encoding attribute comes from the UTF8 encoding
            ' given to the writer.
            Arquivo.WriteStartDocument()

            ' The root element wraps every section below, and all of them are closed together by
            ' the final WriteEndElement.
            Arquivo.WriteStartElement("nMivorioTributario")
            ' Declares the default namespace and the a prefix that the child element names below
            ' are written with.
            Arquivo.WriteAttributeString("xmlns", "http://schemas.datacontract.org/2004/07/Mivorio.Integracao.Tributario")
            Arquivo.WriteAttributeString("xmlns:a", "http://schemas.datacontract.org/2004/07/Mivorio.Tributario.Integracao.Entrada.Entities")

            ' ' ' ' ' ' ' ' '
            '  D A D O S    G E R A I S  '
            ' ' ' ' ' ' ' ' '
            If RsLct.Fields("EX_LCTOFISCALENT_NF").Value = True Then
                ' This section runs only when the entry's EX_LCTOFISCALENT_NF flag is True.
                frm_Principal.st_Status.Text = "Exportação - DADOS GERAIS, Aguarde..."
                Application.DoEvents()

                With rsRegistro52
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' This query filters only by Cd_Lancamento, without the company filter used
                    ' for RsLct. The fields below read the current row, which after Open is the
                    ' first row returned.
                    Sql = "SELECT * FROM LECTOFISCALENTRADA WHERE LECTOFISCALENTRADA.CD_LANCAMENTO = " & Cd_Lancamento
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = String.Empty
                    ' Without web service integration the recordset is still opened and closed,
                    ' but no element is written for this section.
                    If X_Integracao_WebService = True Then
                        Arquivo.WriteStartElement("a:listaDadosGerais")
                        ' Fields written without an IsDBNull check must hold a value. Converting
                        ' DBNull to String throws, which sends the export to the Catch with the
                        ' file half written.
                        Arquivo.WriteElementString("a:canc_lancto_fiscal_cc", .Fields("CANC_LANCTO_FISCAL_CC").Value)
                        Arquivo.WriteElementString("a:cd_externo_lancto_fiscal", .Fields("CD_EXTERNO_LANCTO_FISCAL").Value)
                        Arquivo.WriteElementString("a:cnpj_cpf", .Fields("CNPJ_CPF").Value)
                        Arquivo.WriteElementString("a:cod_matr_aereo", .Fields("COD_MATR_AEREO").Value)
                        Arquivo.WriteElementString("a:cst_estadual_serv_cp", .Fields("CST_ESTADUAL_SERV_CP").Value)
                        ' A Null value becomes an empty element, so this element is present in
                        ' every export whatever the data holds.
                        If Not IsDBNull(.Fields("CX_POSTAL_APURACAO").Value) Then
                            Arquivo.WriteElementString("a:cx_postal_apuracao", .Fields("CX_POSTAL_APURACAO").Value)
                        Else
                            Arquivo.WriteElementString("a:cx_postal_apuracao", "")
                        End If
                        Arquivo.WriteElementString("a:id_lancamento_programacao", .Fields("ID_LANCAMENTO_PROGRAMACAO").Value)
                        Arquivo.WriteElementString("a:modalidade_conhec", .Fields("MODALIDADE_CONHEC").Value)
                        Arquivo.WriteElementString("a:ncc_estadual", .Fields("NCC_ESTADUAL").Value)
                        If Not IsDBNull(.Fields("NFAT_ORIGEM").Value) Then
                            Arquivo.WriteElementString("a:nfat_origem", .Fields("NFAT_ORIGEM").Value)
                        Else
                            Arquivo.WriteElementString("a:nfat_origem", "")
                        End If

                        If Not IsDBNull(.Fields("NF_BASE_CALCULO").Value) Then
                            Arquivo.WriteElementString("a:nf_base_calculo", .Fields("NF_BASE_CALCULO").Value)
                        Else
                            Arquivo.WriteElementString("a:nf_base_calculo", "")
                        End If

                        ' NR_COD_DOC_PAGTO is written here, and the next test may repeat it under
                        ' another element name.
                        Arquivo.WriteElementString("a:nr_cod_doc_pagto", .Fields("NR_COD_DOC_PAGTO").Value)

                        If Not IsDBNull(.Fields("NR_NOTA_FISCAL").Value) Then
                            Arquivo.WriteElementString("a:nr_nota_fiscal", .Fields("NR_NOTA_FISCAL").Value)
                        Else
                            Arquivo.WriteElementString("a:nr_nota_fiscal", "")
                        End If

                        Arquivo.WriteElementString("a:sr_nota_fiscal", .Fields("SR_NOTA_FISCAL").Value)

                        ' When SR_NOTA_FISCAL compares equal to True, the payment document code is
                        ' repeated as tp_operacao_servico; otherwise that element is written
                        ' empty.
                        If .Fields("SR_NOTA_FISCAL").Value = True Then
                            Arquivo.WriteElementString("a:tp_operacao_servico", .Fields("NR_COD_DOC_PAGTO").Value)
                        Else
                            Arquivo.WriteElementString("a:tp_operacao_servico", "")
                        End If

                        If Not IsDBNull(.Fields("TP_SERVICO_CEN_INF").Value) Then
                            Arquivo.WriteElementString("a:tp_servico_cen_inf", .Fields("TP_SERVICO_CEN_INF").Value)
                        Else
                            Arquivo.WriteElementString("a:tp_servico_cen_inf", "")
                        End If

                        If Not IsDBNull(.Fields("TP_SERVICO_CEN_PREST").Value) Then
                            Arquivo.WriteElementString("a:tp_servico_cen_prest", .Fields("TP_SERVICO_CEN_PREST").Value)
                        Else
                            Arquivo.WriteElementString("a:tp_servico_cen_prest", "")
                        End If

                        If Not IsDBNull(.Fields("TP_USUARIO").Value) Then
                            Arquivo.WriteElementString("a:tp_usuario", .Fields("TP_USUARIO").Value)
                        Else
                            Arquivo.WriteElementString("a:tp_usuario", "")
                        End If

                        Arquivo.WriteElementString("a:usuario_final_r3", .Fields("USUARIO_FINAL_R3").Value)
                        ' Closes a:listaDadosGerais, so all general data sits in one element under
                        ' the root.
                        Arquivo.WriteEndElement()
                    End If
                    .Close()
                    ' The recordset is released once this section ends, because nothing later
                    ' reads from it.
                    rsRegistro52 = Nothing
                End With
            End If
            ' ' ' ' ' ' ' ' '
            '   I T E N S     D O     L A N C T O   F I S C A L  '
            ' ' ' ' ' ' ' ' '
            If RsLct.Fields("EX_REGISTRO54").Value = True Then
                ' Runs only when EX_REGISTRO54 on the entry row is True, and writes one numbered
                ' element for each item row.
                frm_Principal.st_Status.Text = "Exportação - LANCAMENTO FISCAL ITEM POR ITEM, Aguarde..."
                Application.DoEvents()

                With rsRegistro54
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT * FROM LECTOFISCALENT_ITNASCETS WHERE LECTOFISCALENT_ITNASCETS.CD_LANCAMENTO = " & Cd_Lancamento & ""
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = String.Empty

                    ' The count check keeps MoveFirst off an empty recordset. Without any rows the
                    ' section writes nothing at all, not even an empty wrapper element.
                    If .RecordCount > 0 Then
                        .MoveFirst()
                        Do While Not .EOF
                            ' The first row is numbered 1, the third row 3, and so on for every
                            ' row in this section.
                            XCont_Itn += 1
                            ' Each row gets an outer element carrying the counter attribute and an
                            ' inner element holding its values, closed in reverse order at the end
                            ' of the row.
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteAttributeString("", XCont_Itn)
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("a:canc_lancto_fiscal_cc", .Fields("").Value)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            ' IsNumeric filters out Null as well as non-numeric text, so either
                            ' one produces an empty element instead of the raw value.
                            If IsNumeric(.Fields("").Value) Then
                                Arquivo.WriteElementString("", .Fields("").Value)
                            Else
                                Arquivo.WriteElementString("", "")
                            End If
                            If Not IsDBNull(.Fields("").Value) Then
                                ' Rebuilds the value from characters 1-4, 5-6 and 7-8 with the
                                ' literals placed between them. For example "ABCDEFGH" yields the
                                ' pieces "ABCD", "EF" and "GH". Mid returns an empty string past
                                ' the end, so a shorter value gives short or empty pieces rather
                                ' than an error.
                                Arquivo.WriteElementString("", Mid(.Fields("").Value, 1, 4) & "" & Mid(.Fields("").Value, 5, 2) & "" & Mid(.Fields("").Value, 7, 2))
                            Else
                                Arquivo.WriteElementString("", "")
                            End If
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteEndElement()
                            Arquivo.WriteEndElement()
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                    rsRegistro54 = Nothing
                    ' Resetting here makes the later item detail section number its rows from 1
                    ' again instead of continuing after this section's last row.
                    XCont_Itn = 0
                End With
            End If

            ' Unlike the flagged sections, this considerations section always runs, whatever flags
            ' the entry row holds.
            frm_Principal.st_Status.Text = "Exportação - CONSIDERAÇÕES  GERAIS DO ITEM DO DOCUMENTO FISCAL, Aguarde..."
            Application.DoEvents()

            Rec_Nota = New ADODB.Recordset
            ' These three are reset before the query so that an entry without a considerations row
            ' exports them as empty strings.
            XCodigo_ObsFisco = ""
            x_CofinsRec_Itens = ""
            x_PisRec_Itens = ""
            ' Only the first considerations row is used. Rec_Nota stays open on that row until
            ' after every section, because later sections read dates and one product value from
            ' it. If this recordset is empty, the reads outside Dados Diversos fail on EOF.
            With Rec_Nota
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM LECTOFISCALENT_CONSIDERACOES WHERE LECTOFISCALENT_CONSIDERACOES.CD_LANCAMENTO = " & Cd_Lancamento
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' Concatenating with a string literal turns a Null field into an empty string
                    ' instead of throwing.
                    XCodigo_ObsFisco = "" & .Fields("").Value
                    ' Only one of the two PIS and COFINS values is set here. When the tested field
                    ' is 0, x_CofinsRec_Itens takes a field value and x_PisRec_Itens stays empty.
                    ' Otherwise x_PisRec_Itens becomes "0" and x_CofinsRec_Itens stays empty.
                    If .Fields("").Value = 0 Then
                        x_CofinsRec_Itens = .Fields("").Value
                    Else
                        x_PisRec_Itens = 0
                    End If
                    ' This test runs after the first one and overrides it. With the first field 0
                    ' and this field 4, both values end as "0", whatever COFINS value was read a
                    ' moment earlier.
                    If .Fields("").Value = 4 Then
                        x_CofinsRec_Itens = 0
                        x_PisRec_Itens = 0
                    End If

                    ' The considerations are written once, as a single element with no counter,
                    ' even if the query returned several rows.
                    Arquivo.WriteStartElement("")
                    Arquivo.WriteElementString("", XCodigo_ObsFisco)
                    Arquivo.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", Trim(.Fields("").Value))
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    If Not IsDBNull(.Fields("").Value) Then
                        Arquivo.WriteElementString("", .Fields("").Value)
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    ' CDate throws on Null or on text that is not a date, so these fields must
                    ' hold dates for the export to finish.
                    Arquivo.WriteElementString("", Format(CDate(.Fields("").Value), ""))
                    Arquivo.WriteElementString("", Format(CDate(.Fields("").Value), ""))
                    ' Each of these three amounts is written only when its tested field equals 2;
                    ' otherwise the element is empty. CStr(CDbl(...)) renders the number with the
                    ' current culture's decimal separator.
                    If .Fields("").Value = 2 Then
                        Arquivo.WriteElementString("", CStr(CDbl(.Fields("").Value)))
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    If .Fields("").Value = 2 Then
                        Arquivo.WriteElementString("", CStr(CDbl(.Fields("").Value)))
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    If .Fields("").Value = 2 Then
                        Arquivo.WriteElementString("", CStr(CDbl(.Fields("").Value)))
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    ' These two carry the results chosen above, and an unset one is written as an
                    ' empty element.
                    Arquivo.WriteElementString("", x_PisRec_Itens)
                    Arquivo.WriteElementString("", x_CofinsRec_Itens)
                    If .Fields("NR_COD_DOC_PAGTO").Value = "" Then
                        Arquivo.WriteElementString("", "")
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    Arquivo.WriteElementString("", "")
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("USUARIO_FINAL_R3").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", "")
                    If Not IsDBNull(.Fields("").Value) Then
                        Arquivo.WriteElementString("", .Fields("").Value)
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    If Not IsDBNull(.Fields("").Value) Then
                        Arquivo.WriteElementString("", .Fields("").Value)
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    ' The formatted amount is written only when the field is greater than zero;
                    ' zero or a negative value gives the alternative element instead.
                    If .Fields("").Value > 0 Then
                        Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    If .Fields("").Value > 0 Then
                        Arquivo.WriteElementString("", "")
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    ' This value always goes through CDbl, so a Null here throws rather than being
                    ' written empty.
                    Arquivo.WriteElementString("", CStr(CDbl(.Fields("").Value)))
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", .Fields("").Value)
                    If .Fields("").Value = 2 Then
                        Arquivo.WriteElementString("", "")
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    If .Fields("").Value = 2 Then
                        Arquivo.WriteElementString("", "")
                    Else
                        Arquivo.WriteElementString("", "")
                    End If
                    Arquivo.WriteElementString("", "")
                    Arquivo.WriteElementString("", "")
                    Arquivo.WriteElementString("", .Fields("").Value)
                    Arquivo.WriteElementString("", "")
                    Arquivo.WriteElementString("", "")
                    Arquivo.WriteElementString("", "")
                    ' Only the element is closed here; Rec_Nota stays open on its row for the
                    ' sections that follow.
                    Arquivo.WriteEndElement()
                End If
            End With

            frm_Principal.st_Status.Text = "Exportação - N FISCAL PODE APROPRIAR CREDITO DE IPI PG.7-3, Aguarde..."
            Application.DoEvents()

            ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' 
            '    N O   F I S C A L   P O D E       '
            '            A P R O P R I A R         '
            '             C R E D I T O            '
            '                    D E               '
            '                     I P I            '
            ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' 

            ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' '
            '  Dados Diversos                                 '
            ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' '
            Rec_Dados = New ADODB.Recordset
            ' Reset once for the section; each row then recomputes both values before they are
            ' written.
            Vl_Isentas = ""
            Vl_Outras = ""

            With Rec_Dados
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM LECTOFISCALENT_DADOSDIVERSOS WHERE LECTOFISCALENT_DADOSDIVERSOS.CD_LANCAMENTO = " & Cd_Lancamento
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ' Exactly one of these two tests holds for each row. When the compared
                        ' pair is equal, both values become "0". When it differs, the rest of the
                        ' block decides which one gets a difference.
                        If .Fields("").Value = .Fields("").Value Then
                            Vl_Isentas = 0
                            Vl_Outras = 0
                        End If
                        If .Fields("").Value <> .Fields("").Value Then
                            ' A selector of 1 sends the difference to Vl_Isentas, and any other
                            ' selector sends it to Vl_Outras; the other value is set to 0.
                            ' Example: when the comparison holds, 100 - 80 gives "20" in the
                            ' chosen value. When the comparison does not hold, both values become
                            ' "0".
                            If .Fields("").Value = 1 Then
                                If .Fields("").Value <= .Fields("").Value Then
                                    Vl_Isentas = .Fields("").Value - .Fields("").Value
                                    Vl_Outras = 0
                                Else
                                    Vl_Isentas = 0
                                    Vl_Outras = 0
                                End If
                            Else
                                If .Fields("").Value <= .Fields("").Value Then
                                    Vl_Outras = .Fields("").Value - .Fields("").Value
                                    Vl_Isentas = 0
                                Else
                                    Vl_Outras = 0
                                    Vl_Isentas = 0
                                End If
                            End If
                        End If

                        ' Numbers the rows of this section from 1, and it is never reset because
                        ' nothing later uses it.
                        XCont_Pgt += 1
                        Arquivo.WriteStartElement("")
                        Arquivo.WriteAttributeString("", XCont_Pgt)
                        Arquivo.WriteStartElement("")
                        Arquivo.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                        Arquivo.WriteElementString("", .Fields("").Value)
                        Arquivo.WriteElementString("", XCodigo_ObsFisco)
                        ' Builds the supplier name in three steps. One field is first passed
                        ' through Replace. Then, according to a field that must be 0, 1 or 2, one
                        ' of three other fields is appended. Any other value appends nothing, and
                        ' the result goes through Replace again before being written.
                        x_Nome_Fornecedor = Replace(.Fields("").Value, "", "")
                        Select Case .Fields("").Value
                            Case 0
                                x_Nome_Fornecedor = x_Nome_Fornecedor & .Fields("").Value
                            Case 1
                                x_Nome_Fornecedor = x_Nome_Fornecedor & .Fields("").Value
                            Case 2
                                x_Nome_Fornecedor = x_Nome_Fornecedor & .Fields("").Value
                        End Select
                        x_Nome_Fornecedor = Replace(x_Nome_Fornecedor, "", "")
                        Arquivo.WriteElementString("", x_Nome_Fornecedor)
                        Arquivo.WriteElementString("", "")
                        ' Amounts go through CDbl, Format and Replace in turn. CDbl throws on
                        ' Null, so these fields must hold numbers.
                        Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                        ' The date comes from the considerations row, not from this row, so every
                        ' row in this section carries the same date. Without a considerations row
                        ' the element is written empty.
                        If Not Rec_Nota.EOF Then
                            Arquivo.WriteElementString("", Format(CDate(Rec_Nota.Fields("").Value), ""))
                        Else
                            Arquivo.WriteElementString("", "")
                        End If
                        Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                        Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                        Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                        ' The values computed at the top of this row are written here as text.
                        Arquivo.WriteElementString("", Replace(Vl_Isentas, "", ""))
                        Arquivo.WriteElementString("", Replace(Vl_Outras, "", ""))
                        Arquivo.WriteElementString("", "")
                        Arquivo.WriteElementString("", "")
                        Arquivo.WriteEndElement()
                        Arquivo.WriteEndElement()
                        .MoveNext()
                    Loop
                End If
                .Close()
                Rec_Dados = Nothing
            End With

            ' When this section's flag is set, it writes a single outer element for the whole
            ' recordset rather than one wrapper per row.
            If RsLct.Fields("").Value = True Then
                frm_Principal.st_Status.Text = ""
                Application.DoEvents()

                With rsRegistro56
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The query ends with the entry code concatenated as digits, like every
                    ' section query in this method.
                    Sql = "" & Cd_Lancamento
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        .MoveFirst()
                        ' Inside the outer element, a summary child is first built from the first
                        ' row. The loop then writes every row, the first one included, as its own
                        ' child, so the first row's values appear twice.
                        Arquivo.WriteStartElement("")
                        Arquivo.WriteStartElement("")
                        Arquivo.WriteElementString("a:cst_estadual_serv_cp", .Fields("").Value)
                        Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                        Arquivo.WriteEndElement()
                        Do While Not .EOF
                            Arquivo.WriteStartElement("")
                            ' Each row's value has the total row count appended after the literal.
                            ' With 3 rows, every child carries "3" at the end of this element.
                            Arquivo.WriteElementString("a:cst_estadual_serv_cp", .Fields("").Value & "" & .RecordCount)
                            Arquivo.WriteElementString("", Format(CDate(.Fields("").Value), ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteEndElement()
                            .MoveNext()
                        Loop
                        ' Closes the outer element only when rows existed; an empty recordset
                        ' writes nothing for this section.
                        Arquivo.WriteEndElement()
                    End If
                    .Close()
                    rsRegistro56 = Nothing
                End With
            End If

            If RsLct.Fields("").Value = True Then
                frm_Principal.st_Status.Text = ""
                Application.DoEvents()

                ' Starting values for the item detail section, held as "0" until the first row
                ' assigns them.
                Vl_Isentas_Itn = 0
                Vl_Outras_Itn = 0
                Vl_Contabil_Itn = 0
                Vl_Aliquota_III = 0

                With rsRegistro58
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "" & Cd_Lancamento & ""
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        .MoveFirst()
                        Do While Not .EOF
                            ' This follows the same split as the general data rows, except that
                            ' the difference subtracts two fields from one. Example: 100 - 70 - 10
                            ' gives "20" in Vl_Isentas when the selector is 1, or in Vl_Outras
                            ' otherwise, while the other value becomes "0".
                            If .Fields("").Value = .Fields("").Value Then
                                Vl_Isentas_Itn = 0
                                Vl_Outras_Itn = 0
                            End If
                            If .Fields("").Value <> .Fields("").Value Then
                                If .Fields("").Value = 1 Then
                                    If .Fields("").Value <= .Fields("").Value Then
                                        Vl_Isentas_Itn = .Fields("").Value - .Fields("").Value - .Fields("").Value
                                        Vl_Outras_Itn = 0
                                    Else
                                        Vl_Isentas_Itn = 0
                                        Vl_Outras_Itn = 0
                                    End If
                                Else
                                    If .Fields("").Value <= .Fields("").Value Then
                                        Vl_Outras_Itn = .Fields("").Value - .Fields("").Value - .Fields("").Value
                                        Vl_Isentas_Itn = 0
                                    Else
                                        Vl_Outras_Itn = 0
                                        Vl_Isentas_Itn = 0
                                    End If
                                End If
                            End If

                            ' When the tested field is 0, Vl_Contabil_Itn takes a field's value;
                            ' otherwise it becomes 0. Vl_Aliquota_III is set to 0 on both
                            ' branches.
                            If .Fields("").Value = 0 Then
                                Vl_Contabil_Itn = .Fields("").Value
                                Vl_Aliquota_III = 0
                            Else
                                Vl_Aliquota_III = 0
                                Vl_Contabil_Itn = 0
                            End If

                            ' Continues from the reset done after the first item section, so these
                            ' rows are numbered 1, 2, 3 and so on.
                            XCont_Itn += 1
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteAttributeString("", XCont_Itn)
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", XCodigo_ObsFisco)
                            Arquivo.WriteElementString("", Format(CDate(.Fields("").Value), ""))
                            ' The row counter, rather than a field, is written under the
                            ' a:cnpj_cpf element name.
                            Arquivo.WriteElementString("a:cnpj_cpf", XCont_Itn)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            x_Nome_Fornecedor = Replace(.Fields("").Value, "", "")
                            Select Case .Fields("").Value
                                Case 0
                                    x_Nome_Fornecedor = x_Nome_Fornecedor & .Fields("").Value
                                Case 1
                                    x_Nome_Fornecedor = x_Nome_Fornecedor & .Fields("").Value
                                Case 2
                                    x_Nome_Fornecedor = x_Nome_Fornecedor & .Fields("").Value
                            End Select
                            x_Nome_Fornecedor = Replace(x_Nome_Fornecedor, "", "")
                            Arquivo.WriteElementString("", x_Nome_Fornecedor)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Vl_Isentas_Itn, "", ""))
                            Arquivo.WriteElementString("", Replace(Vl_Outras_Itn, "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Vl_Aliquota_III, "", ""))
                            Arquivo.WriteElementString("", Replace(Vl_Contabil_Itn, "", ""))
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", "")
                            ' A tested value of 0 writes the literal; any other value writes the
                            ' field itself.
                            If .Fields("").Value = 0 Then
                                Arquivo.WriteElementString("", "")
                            Else
                                Arquivo.WriteElementString("", .Fields("").Value)
                            End If
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", Replace(.Fields("").Value, "", ""))
                            Arquivo.WriteElementString("", Replace(.Fields("").Value, "", ""))
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", "")
                            ' A Boolean field chooses between two fixed literals for this element.
                            If .Fields("").Value = True Then
                                Arquivo.WriteElementString("", "")
                            Else
                                Arquivo.WriteElementString("", "")
                            End If
                            Arquivo.WriteEndElement()
                            Arquivo.WriteEndElement()
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                    rsRegistro54 = Nothing
                End With
            End If

            ' Writes one numbered element for each row, and reads a date from the considerations
            ' row for every one of them.
            If RsLct.Fields("").Value = True Then
                frm_Principal.st_Status.Text = ""
                Application.DoEvents()

                With rsRegistro59
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "" & Cd_Lancamento & ""
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        .MoveFirst()
                        Do While Not .EOF
                            XCont_Lct += 1
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteAttributeString("", XCont_Lct)
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", XCodigo_ObsFisco)
                            Arquivo.WriteElementString("", Format(CDate(Rec_Nota.Fields("").Value), ""))
                            Arquivo.WriteElementString("a:cnpj_cpf", XCont_Lct)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            x_Nome_Fornecedor = Replace(.Fields("").Value, "", "")
                            Select Case .Fields("").Value
                                Case 0
                                    x_Nome_Fornecedor = x_Nome_Fornecedor & .Fields("").Value
                                Case 1
                                    x_Nome_Fornecedor = x_Nome_Fornecedor & .Fields("").Value
                                Case 2
                                    x_Nome_Fornecedor = x_Nome_Fornecedor & .Fields("").Value
                            End Select
                            x_Nome_Fornecedor = Replace(x_Nome_Fornecedor, "", "")
                            Arquivo.WriteElementString("", x_Nome_Fornecedor)
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            ' This amount is written only when its tested field equals 3;
                            ' otherwise the element is empty.
                            If .Fields("").Value = 3 Then
                                Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Else
                                Arquivo.WriteElementString("", "")
                            End If
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", Replace(.Fields("").Value, "", ""))
                            Arquivo.WriteElementString("", Replace(.Fields("").Value, "", ""))
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", Replace(.Fields("").Value, "", ""))
                            Arquivo.WriteElementString("", Replace(.Fields("").Value, "", ""))
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", "")
                            ' A Null value becomes an empty element instead of throwing.
                            If Not IsDBNull(.Fields("").Value) Then
                                Arquivo.WriteElementString("", .Fields("").Value)
                            Else
                                Arquivo.WriteElementString("", "")
                            End If
                            Arquivo.WriteEndElement()
                            Arquivo.WriteEndElement()
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                    rsRegistro59 = Nothing
                End With
            End If

            ' Writes one numbered element for each product row. The counter value is also written
            ' under the a:cnpj_cpf element name.
            If RsLct.Fields("").Value = True Then
                frm_Principal.st_Status.Text = ""
                Application.DoEvents()

                With rsRegistro73
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "" & Cd_Lancamento
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        .MoveFirst()
                        Do While Not .EOF
                            XCont_Prd += 1
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteAttributeString("", XCont_Prd)
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", XCodigo_ObsFisco)
                            Arquivo.WriteElementString("", Format(CDate(Rec_Nota.Fields("").Value), ""))
                            Arquivo.WriteElementString("a:cnpj_cpf", XCont_Prd)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", Replace(.Fields("").Value, "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", Replace(.Fields("").Value, "", ""))
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", "")
                            ' The same considerations value is repeated in every product row.
                            Arquivo.WriteElementString("", Rec_Nota.Fields("").Value)
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteElementString("", "")
                            Arquivo.WriteEndElement()
                            Arquivo.WriteEndElement()
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                    rsRegistro73 = Nothing
                End With
            End If

            ' Writes one small numbered element for each row, with the company code, the
            ' observation code, one field and one formatted amount.
            If RsLct.Fields("").Value = True Then
                frm_Principal.st_Status.Text = ""
                Application.DoEvents()

                With rsRegistro75
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "" & Cd_Lancamento
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        .MoveFirst()
                        Do While Not .EOF
                            XCont_Grv += 1
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteAttributeString("", XCont_Grv)
                            Arquivo.WriteStartElement("")
                            Arquivo.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                            Arquivo.WriteElementString("", XCodigo_ObsFisco)
                            Arquivo.WriteElementString("", .Fields("").Value)
                            Arquivo.WriteElementString("", Replace(Format(CDbl(.Fields("").Value), ""), "", ""))
                            Arquivo.WriteEndElement()
                            Arquivo.WriteEndElement()
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                    rsRegistro75 = Nothing
                End With
            End If

            ' Closes the root element, which completes the document.
            Arquivo.WriteEndElement()

            ' Closing flushes the writer's buffer and releases the file. The read-back below needs
            ' the complete file, so this step has to come first.
            Arquivo.Close()

            ' Closed only now, because several sections above read from its current row.
            Rec_Nota.Close()
            Rec_Nota = Nothing

            ' A State of 1 is ADO's open state, so Close is called only on an open recordset.
            If RsLct.State = 1 Then
                RsLct.Close()
            End If
            RsLct = Nothing

            If X_Integracao_WebService = True Then
                Ds_XmlRetorno = ""

                ' Reads back the file just written, as a string, so it can be parsed into a
                ' document.
                re = File.OpenText(My.Application.Info.DirectoryPath & "\Integradores\Tributario\nMivorioTributarioExport.xml")
                Ds_XmlRetorno = re.ReadToEnd()
                re.Close()

                doc = New XmlDocument
                ' LoadXml throws on malformed text, which sends the run to the Catch before
                ' anything is sent.
                doc.LoadXml(Ds_XmlRetorno)

                ' The service receives the root element as an XmlNode, not the file or the text.
                NodeXml = doc.DocumentElement

                ' A SOAP header object carries the token from Variaveis.CodTkWs with the request.
                Dim Objectvalidador As New dalroLor.nMivorioTributario.ValidationSoapHeader
                Objectvalidador.DevToken = Variaveis.CodTkWs

                Dim listaDadosGerais As New dalroLor.nMivorioTributario.Integracao_Mivorio_Tributario

                listaDadosGerais.ValidationSoapHeaderValue = Objectvalidador

                ' The endpoint is set at run time from Variaveis, replacing the default address
                ' held by the proxy.
                listaDadosGerais.Url = Variaveis.Ds_Endereco_WebService

                ' The status is shown before the call because the call blocks this thread until
                ' the service replies.
                frm_Principal.st_Status.Text = "Exportação - do XML -Serviço da Cloud"
                Application.DoEvents()

                ' A synchronous call. Network or SOAP faults throw and go to the Catch, where
                ' Retorno is still empty.
                Retorno = listaDadosGerais.Lancamentos_Fiscal_Entradas(NodeXml)

                ' Success is judged only by a reply that starts with "OK". Characters 20 to 39 of
                ' the reply are used as the exported file's name. Example: with a 45-character
                ' reply, Mid(Retorno, 20, 20) returns characters 20 through 39; a reply shorter
                ' than 20 characters gives an empty name.
                If Mid(Retorno, 1, 2) = "OK" Then
                    If X_Exportacao_Unica = True Then
                        Dim Resposta As MsgBoxResult = MsgBox("Dados exportados com Sucesso - LCTO.FISCAL " & Mid(Retorno, 20, 20), MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                    frm_Principal.st_Status.Text = "Exportação do XML -Serviço da Cloud com sucesso"

                    ' Removes the row whose name matches the reply and whose entry code matches
                    ' this entry. Single quotes in the name are doubled so the SQL literal stays
                    ' intact.
                    CnBanco.Execute("DELETE FROM LECTOFISCALENT_ARQUIVO WHERE NM_ARQUIVO_LF='" & Replace(Mid(Retorno, 20, 20), "'", "''") & "' and LECTOFISCALENT_ARQUIVO.CD_LANCAMENTO=" & Cd_Lancamento)
                Else
                    ' A reply that does not start with "OK" is reported without an exception, so
                    ' the run still clears the status and ends the loading state.
                    Call Trata_Erros("Erro -serviço da Cloud de Lcto.Fiscal/fisco, Retorno = " & Retorno, "")
                End If

            End If

            frm_Principal.st_Status.Text = ""
            Application.DoEvents()

            ' Ends the loading state started by Loading_Inicia.
            Call Loading_Fim(False)

        Catch ex As Exception
            ' Closing the writer releases the file handle so the next run can recreate the file.
            ' The inner Try absorbs the error when the writer is Nothing or was already closed.
            Try
                Arquivo.Close()
                Arquivo = Nothing
            Catch ex1 As Exception
            End Try

            ' The report joins three pieces with Chr(13): the exception message, this method's
            ' name obtained through reflection, and whatever reply the service gave.
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod.Name & Chr(13) & Retorno, "")
        End Try
    End Sub
End Class
