' Loads a billing note into this import form and copies its items into the per-user staging table
' TMP_IMPORTAR_LANCAMENTOS; the note is chosen by the shared Codigo_Pesquisado.
' Get_Notas_Faturamento imports every item of the note. Get_Notas_Faturamento_Venda_Ordem imports
' only items flagged X_VENDA_ORDEM = 1 and shows the entity named on those items as the client.
' Both read the header from SEL_NOTAS_FATURAMENTO, fill the screen controls, rerun the freight
' validation, copy the items with one INSERT ... SELECT, then call Ajusta_NrItens to renumber the
' user's staged rows and Carrega_Grid to show them. Callers must set Codigo_Pesquisado first; each
' method returns at once on zero and sets it back to zero after use.
Imports System.Reflection
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

#Region "Instâncias"

#End Region

#Region "Pesquisas"

    ''' <summary>
    ''' Renumbers CD_ITEM of every staged row owned by Codigo_Usuario as 1, 2, 3... in the order the
    ''' recordset returns them; three rows with CD_ID 40, 41 and 57 get CD_ITEM 1, 2 and 3. Imported
    ''' rows arrive carrying the note's own item numbers, so this gives one continuous sequence
    ''' across everything the user has staged.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Try
            st_Pesquisa.Text = "Aguarde... Ajustando Itens."
            ' DoEvents lets the status text repaint before the blocking database work starts.
            Application.DoEvents()

            Dim Dt As New ADODB.Recordset
            Dim sSql As String

            With Dt
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount below report the actual number of rows,
                ' so the > 0 test is meaningful.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The query has no ORDER BY, so the numbering follows whatever order the server
                ' returns the rows in.
                sSql = "SELECT * " & _
                         "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                        "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
                .Open(Source:=sSql,
                      LockType:=LockTypeEnum.adLockPessimistic,
                      CursorType:=CursorTypeEnum.adOpenDynamic)
            End With

            ' Also zeroes the shared Codigo_Pesquisado, so both Get_ methods return immediately
            ' until a new code is set.
            Codigo_Pesquisado = 0
            sSql = String.Empty

            ' With no staged rows for this user the loop is skipped and nothing is updated.
            If Dt.RecordCount > 0 Then

                Dt.MoveFirst()

                ' The counter starts at 1; each row receives the current value and the counter is
                ' then incremented.
                Dim x_Contador As Int64 = 1
                Do Until Dt.EOF
                    With ConexaoBd.CnBanco
                        ' Each row is updated by its CD_ID through a separate command on the
                        ' connection, not through the open recordset, so renumbering costs one
                        ' round trip per staged row.
                        .Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                    "SET CD_ITEM = " & x_Contador & " " & _
                                  "WHERE CD_ID = " & Dt.Fields("CD_ID").Value)
                    End With
                    x_Contador = x_Contador + 1

                    Dt.MoveNext()
                Loop
            End If


            ' The recordset is only read for CD_ID values, so closing it after the loop loses
            ' nothing.
            Dt.Close()
            Dt = Nothing

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' Failures are shown through Trata_Erros with the method name appended; nothing is
            ' rethrown, so the caller carries on as if the call had returned.
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Imports every item of billing note Codigo_Pesquisado. It fills the header controls from
    ''' SEL_NOTAS_FATURAMENTO, copies the note's items into the staging table for the current user,
    ''' renumbers them and refreshes the grid.
    ''' </summary>
    Public Sub Get_Notas_Faturamento()
        ' Dt is declared outside the Try so the Catch block can still see it and close it if the
        ' failure happens while it is open.
        Dim Dt As ADODB.RecordsetClass = Nothing
        Try
            ' Zero means no note has been chosen; in that case nothing on the form is touched.
            If Codigo_Pesquisado = 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Buscando Notas de Venda."
            Application.DoEvents()

            Dt = New ADODB.RecordsetClass
            Dim sSql As String = ""

            With Dt
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                sSql = "SELECT *  FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                        "WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"
                .Open(Source:=sSql,
                      LockType:=LockTypeEnum.adLockPessimistic,
                      CursorType:=CursorTypeEnum.adOpenDynamic)
            End With

            ' Codigo_Pesquisado is cleared as soon as the query has run; from here on the note is
            ' identified by lbl_Codigo instead.
            Codigo_Pesquisado = 0
            sSql = String.Empty

            ' x_Cabecalho keeps the result of the header lookup because Dt is released before the
            ' item import decides whether to run.
            Dim x_Cabecalho As Boolean = Dt.RecordCount > 0
            If Dt.RecordCount > 0 Then


                txt_Cliente.Text = Dt.Fields("CD_CLIENTE").Value
                lbl_Cliente.Text = Dt.Fields("DS_CLIENTE").Value

                ' A null carrier shows as empty text.
                txt_Transportador.Text = IIf(IsDBNull(Dt.Fields("CD_TRANSPORTADOR").Value), "", Dt.Fields("CD_TRANSPORTADOR").Value)
                lbl_Transportador.Text = IIf(IsDBNull(Dt.Fields("DS_TRANSPORTADOR").Value), "", Dt.Fields("DS_TRANSPORTADOR").Value)

                ' City and state are joined with a slash, e.g. "Campinas" and "SP" become
                ' "Campinas/SP".
                lbl_Cidade.Text = Dt.Fields("DS_CIDADE_CLIENTE").Value & "/" & Dt.Fields("DS_UF_CLIENTE").Value
                lbl_CNPJ.Text = Dt.Fields("NR_CPFCNPJ_CLIENTE").Value
                lbl_Telefone.Text = IIf(IsDBNull(Dt.Fields("NR_TELEFONE_CLIENTE").Value), "", Dt.Fields("NR_TELEFONE_CLIENTE").Value)

                ' lbl_Codigo receives the note's CD_LANCAMENTO and is later concatenated into the
                ' item SQL, which is why it is tested with IsNumeric before use.
                lbl_Codigo.Text = Dt.Fields("CD_LANCAMENTO").Value
                lbl_DtEmissao.Text = Dt.Fields("DT_EMISSAO").Value

                txt_Carteira.Text = Dt.Fields("CD_CARTEIRA").Value
                lbl_Carteira.Text = Dt.Fields("DS_CARTEIRA").Value

                txt_FrPagto.Text = Dt.Fields("CD_FORMA_PAGAMENTO").Value
                lbl_FrPagto.Text = Dt.Fields("DS_FORMA_PAGAMENTO").Value

                txt_Vendedor.Text = Dt.Fields("CD_VENDEDOR").Value
                lbl_Vendedor.Text = Dt.Fields("DS_VENDEDOR").Value

                ' Redispatch carrier fields follow the same rule as the main carrier: a null
                ' becomes empty text.
                txt_Transportador_Redespacho.Text = IIf(IsDBNull(Dt.Fields("CD_TRANSPORTADOR_REDESPACHO").Value), "", Dt.Fields("CD_TRANSPORTADOR_REDESPACHO").Value)
                lbl_Transportador_Redespacho.Text = IIf(IsDBNull(Dt.Fields("DS_TRANSPORTADOR_REDESPACHO").Value), "", Dt.Fields("DS_TRANSPORTADOR_REDESPACHO").Value)

                ' The freight code is set, txt_DescCampo is cleared and the main form's status is
                ' updated. Then txt_Frete_Validating is called directly with a fresh
                ' CancelEventArgs, so the freight handling of that validator runs even though the
                ' user never left the field.
                txt_Frete.Text = Dt.Fields("CD_FRETE").Value
                txt_DescCampo = ""
                frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                Dim val As New System.ComponentModel.CancelEventArgs
                txt_Frete_Validating(Me, val)

            End If


            ' Dt is closed and released before the item import; from here on the header values
            ' live only in the controls.
            Dt.Close()
            Dt = Nothing

            ' Items are imported only when a header was found and lbl_Codigo holds a number. If
            ' the header query returned nothing, lbl_Codigo may still show an earlier note, and
            ' x_Cabecalho keeps that value from being used.
            If x_Cabecalho AndAlso IsNumeric(lbl_Codigo.Text) Then
                st_Pesquisa.Text = "Aguarde... Buscando Itens da Nota."
                Application.DoEvents()

                ' The item count is taken on TBL_NOTAS_FATURAMENTO_ITENS, while the rows
                ' themselves are copied from the SEL_NOTAS_FATURAMENTO_ITENS view.
                If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & lbl_Codigo.Text) > 0 Then
                    With ConexaoBd.CnBanco
                        ' Copies all items in one statement, each stamped with Codigo_Usuario.
                        ' CD_ITEM fills both CD_ITEM and CD_ITEM_CADASTRO, so the note's item
                        ' number survives when Ajusta_NrItens rewrites CD_ITEM. The source
                        ' CD_LANCAMENTO is stored again as CD_IMPORTACAO. AL_PIS and AL_COFINS
                        ' feed PR_PIS and PR_COFINS, VL_DESCONTO_ITEM feeds VL_DESCONTO, and
                        ' DS_INFO_ADICIONAL_NFE feeds DS_OBS. Rows the user already staged are not
                        ' deleted here, so they stay alongside the new ones.
                        .Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (" & _
                                                                                "CD_LANCAMENTO, " & _
                                                                                "CD_ITEM, " & _
                                                                                "CD_ITEM_CADASTRO, " & _
                                                                                "CD_CME, " & _
                                                                                "DS_CME, " & _
                                                                                "CD_LOTE, " & _
                                                                                "CD_ALMOXARIFADO, " & _
                                                                                "CD_MATERIAL, " & _
                                                                                "CD_USUARIO, " & _
                                                                                "NR_QUANTIDADE, " & _
                                                                                "VL_UNITARIO, " & _
                                                                                "VL_TOTAL, " & _
                                                                                "DS_MATERIAL, " & _
                                                                                "DS_UNIDADE, " & _
                                                                                "CD_IMPORTACAO, " & _
                                                                                "PR_DESCONTO, " & _
                                                                                "VL_DESCONTO, " & _
                                                                                "AL_ICMS, " & _
                                                                                "PR_PIS, " & _
                                                                                "PR_COFINS, " & _
                                                                                "AL_IPI, " & _
                                                                                "PR_REDUCAO, " & _
                                                                                "DS_OBS, " & _
                                                                                "X_PROMOCAO, " & _
                                                                                "CD_NOME_PROMOCAO, " & _
                                                                                "DT_INICIO_PROMOCAO, " & _
                                                                                "DT_FIM_PROMOCAO, " & _
                                                                                "NR_ITEM_ORDEM_COMPRA, " & _
                                                                                "DS_PEDIDO_COMPRA_NFE" & _
                                                                            ")" & _
                                  "SELECT                                " & lbl_Codigo.Text & ", " & _
                                         "CD_ITEM, " & _
                                         "CD_ITEM, " & _
                                         "CD_CME, " & _
                                         "DS_CME, " & _
                                         "CD_LOTE, " & _
                                         "CD_ALMOXARIFADO, " & _
                                         "CD_MATERIAL, " & _
                                         "" & Codigo_Usuario & ", " & _
                                         "NR_QUANTIDADE, " & _
                                         "VL_UNITARIO, " & _
                                         "VL_TOTAL, " & _
                                         "DS_MATERIAL, " & _
                                         "DS_UNIDADE, " & _
                                         "CD_LANCAMENTO, " & _
                                         "PR_DESCONTO, " & _
                                         "VL_DESCONTO_ITEM, " & _
                                         "AL_ICMS, " & _
                                         "AL_PIS, " & _
                                         "AL_COFINS, " & _
                                         "AL_IPI, " & _
                                         "PR_REDUCAO, " & _
                                         "DS_INFO_ADICIONAL_NFE, " & _
                                         "X_PROMOCAO, " & _
                                         "CD_NOME_PROMOCAO, " & _
                                         "DT_INICIO_PROMOCAO, " & _
                                         "DT_FIM_PROMOCAO, " & _
                                         "NR_ITEM_ORDEM_COMPRA, " & _
                                         "DS_PEDIDO_COMPRA_NFE " & _
                                  "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " & _
                                  "WHERE CD_LANCAMENTO = " & lbl_Codigo.Text)
                    End With
                    ' Renumbering must run after the insert and before the grid loads, so the grid
                    ' shows a continuous 1..n sequence.
                    Ajusta_NrItens()
                    Carrega_Grid()
                End If
            End If
            Codigo_Pesquisado = 0
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' Dt is closed only when it still exists and is open, since the error may come before
            ' Open or after Dt was already released.
            If Dt IsNot Nothing AndAlso Dt.State = ObjectStateEnum.adStateOpen Then Dt.Close()
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Imports only the items flagged X_VENDA_ORDEM = 1. The client shown is replaced by
    ''' CD_ENTIDADE_VENDA_ORDEM from the items. When a document type is configured for this case,
    ''' every copied item gets that type's CME instead of its own.
    ''' </summary>
    Public Sub Get_Notas_Faturamento_Venda_Ordem()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Buscando Notas de Venda."
            Application.DoEvents()

            ' The same Recordset object serves both the header query and the item query below.
            Dim Dt As New ADODB.Recordset
            Dim sSql As String = ""

            With Dt
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                sSql = "SELECT *  FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                        "WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"
                .Open(Source:=sSql,
                      LockType:=LockTypeEnum.adLockPessimistic,
                      CursorType:=CursorTypeEnum.adOpenDynamic)
            End With


            ' Codigo_Pesquisado is not cleared here, unlike in Get_Notas_Faturamento, because the
            ' item query below still filters on it.
            sSql = String.Empty

            Dim x_Cabecalho As Boolean = Dt.RecordCount > 0
            If Dt.RecordCount > 0 Then


                txt_Cliente.Text = Dt.Fields("CD_CLIENTE").Value
                lbl_Cliente.Text = Dt.Fields("DS_CLIENTE").Value

                ' Carrier fields are overwritten only when the note has a value, so a null leaves
                ' whatever the controls already held; Get_Notas_Faturamento blanks them instead.
                If Not IsDBNull(Dt.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = Dt.Fields("CD_TRANSPORTADOR").Value
                If Not IsDBNull(Dt.Fields("DS_TRANSPORTADOR").Value) Then lbl_Transportador.Text = Dt.Fields("DS_TRANSPORTADOR").Value

                lbl_Cidade.Text = Dt.Fields("DS_CIDADE_CLIENTE").Value & "/" & Dt.Fields("DS_UF_CLIENTE").Value
                lbl_CNPJ.Text = Dt.Fields("NR_CPFCNPJ_CLIENTE").Value
                lbl_Telefone.Text = IIf(IsDBNull(Dt.Fields("NR_TELEFONE_CLIENTE").Value), "", Dt.Fields("NR_TELEFONE_CLIENTE").Value)

                lbl_Codigo.Text = Dt.Fields("CD_LANCAMENTO").Value
                lbl_DtEmissao.Text = Dt.Fields("DT_EMISSAO").Value

                txt_Carteira.Text = Dt.Fields("CD_CARTEIRA").Value
                lbl_Carteira.Text = Dt.Fields("DS_CARTEIRA").Value

                txt_FrPagto.Text = Dt.Fields("CD_FORMA_PAGAMENTO").Value
                lbl_FrPagto.Text = Dt.Fields("DS_FORMA_PAGAMENTO").Value

                txt_Vendedor.Text = Dt.Fields("CD_VENDEDOR").Value
                lbl_Vendedor.Text = Dt.Fields("DS_VENDEDOR").Value

                ' Redispatch carrier fields follow the same keep-if-null rule as the main carrier
                ' above.
                If Not IsDBNull(Dt.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then txt_Transportador_Redespacho.Text = Dt.Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                If Not IsDBNull(Dt.Fields("DS_TRANSPORTADOR_REDESPACHO").Value) Then lbl_Transportador_Redespacho.Text = Dt.Fields("DS_TRANSPORTADOR_REDESPACHO").Value

                txt_Frete.Text = Dt.Fields("CD_FRETE").Value
                txt_DescCampo = ""
                frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                Dim val As New System.ComponentModel.CancelEventArgs
                ' This reruns the freight handling exactly as in Get_Notas_Faturamento.
                txt_Frete_Validating(Me, val)

            End If
            ' Close keeps the object with its connection and client cursor settings, so it can be
            ' reopened below with only a new Source.
            Dt.Close()

            If x_Cabecalho AndAlso IsNumeric(lbl_Codigo.Text) Then
                If Dt.State = ObjectStateEnum.adStateOpen Then Dt.Close()
                ' Selects only item rows that name a CD_ENTIDADE_VENDA_ORDEM; of these, only the
                ' first returned row is read.
                sSql = "SELECT CD_ENTIDADE_VENDA_ORDEM, DS_ENTIDADE_VENDA_ORDEM, CD_CME FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ") AND (CD_ENTIDADE_VENDA_ORDEM IS NOT NULL)"
                Dt.Open(Source:=sSql,
                     LockType:=LockTypeEnum.adLockPessimistic,
                     CursorType:=CursorTypeEnum.adOpenDynamic)

                ' Both queries that need Codigo_Pesquisado have now run, so it is cleared.
                Codigo_Pesquisado = 0
                sSql = String.Empty

                If Dt.RecordCount > 0 Then

                    ' The entity from the first flagged item replaces the note's client in both
                    ' client controls, and X_Natureza_Produto is unchecked.
                    txt_Cliente.Text = Dt.Fields("CD_ENTIDADE_VENDA_ORDEM").Value
                    lbl_Cliente.Text = Dt.Fields("DS_ENTIDADE_VENDA_ORDEM").Value
                    X_Natureza_Produto.Checked = False

                    ' Reads the document type configured in TBL_CME for the first row's CME.
                    Cod_Tipo_Documento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_TIPO_DOCUMENTO_VENDA_ORDEM", "TBL_CME", "CD_CME = " & Dt.Fields("CD_CME").Value, "", "")
                    ' When that setting is not numeric, the user is warned and Cod_Tipo_Documento
                    ' falls back to 5. txt_CME and lbl_CME are left as they were, so their current
                    ' content decides which insert runs below.
                    If Not IsNumeric(Cod_Tipo_Documento) Then
                        MsgBox("Código do Tipo de Documento não Configurado nao Natureza de Estoque para Venda Ordem!",
                               MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                               My.Application.Info.Title)
                        Cod_Tipo_Documento = 5
                    Else
                        ' With a configured type, the CME code and description come from
                        ' SEL_TIPO_DOCUMENTOS for that document type and go into txt_CME and
                        ' lbl_CME, which the item insert then uses.
                        txt_CME.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_CME", "SEL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Cod_Tipo_Documento, "", "")
                        lbl_CME.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "DS_CME", "SEL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Cod_Tipo_Documento, "", "")
                    End If
                End If


                ' Dt is closed whether or not a flagged item was found; from here on the note is
                ' identified only by lbl_Codigo.
                Dt.Close()
                Dt = Nothing
                Codigo_Pesquisado = 0
                st_Pesquisa.Text = "Aguarde... Buscando Itens da Nota."
                Application.DoEvents()

                ' The insert runs only when the note has item rows. The choice between the two
                ' statements depends only on whether txt_CME holds a number at this moment.
                If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & lbl_Codigo.Text) > 0 Then
                    With ConexaoBd.CnBanco
                        If Not IsNumeric(txt_CME.Text) Then
                            ' Without a numeric txt_CME, each copied item keeps its own CD_CME and
                            ' DS_CME. This column list is shorter than in Get_Notas_Faturamento:
                            ' CD_ALMOXARIFADO, discount, PIS/COFINS and promotion columns are not
                            ' copied.
                            .Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (" & _
                                                                                    "CD_LANCAMENTO, " & _
                                                                                    "CD_ITEM, " & _
                                                                                    "CD_ITEM_CADASTRO, " & _
                                                                                    "CD_CME, " & _
                                                                                    "DS_CME, " & _
                                                                                    "CD_LOTE, " & _
                                                                                    "CD_MATERIAL, " & _
                                                                                    "CD_USUARIO, " & _
                                                                                    "NR_QUANTIDADE, " & _
                                                                                    "VL_UNITARIO, " & _
                                                                                    "VL_TOTAL, " & _
                                                                                    "DS_MATERIAL, " & _
                                                                                    "DS_UNIDADE, " & _
                                                                                    "CD_IMPORTACAO, " & _
                                                                                    "AL_ICMS, " & _
                                                                                    "AL_IPI, " & _
                                                                                    "PR_REDUCAO, " & _
                                                                                    "DS_OBS, " & _
                                                                                    "NR_ITEM_ORDEM_COMPRA, " & _
                                                                                    "DS_PEDIDO_COMPRA_NFE" & _
                                                                                ")" & _
                                      "SELECT                                " & lbl_Codigo.Text & ", " & _
                                             "CD_ITEM, " & _
                                             "CD_ITEM, " & _
                                             "CD_CME, " & _
                                             "DS_CME, " & _
                                             "CD_LOTE, " & _
                                             "CD_MATERIAL, " & _
                                             "" & Codigo_Usuario & ", " & _
                                             "NR_QUANTIDADE, " & _
                                             "VL_UNITARIO, " & _
                                             "VL_TOTAL, " & _
                                             "DS_MATERIAL, " & _
                                             "DS_UNIDADE, " & _
                                             "CD_LANCAMENTO, " & _
                                             "AL_ICMS, " & _
                                             "AL_IPI, " & _
                                             "PR_REDUCAO, " & _
                                             "DS_INFO_ADICIONAL_NFE, " & _
                                             "NR_ITEM_ORDEM_COMPRA, " & _
                                             "DS_PEDIDO_COMPRA_NFE  " & _
                                      "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " & _
                                      "WHERE CD_LANCAMENTO = " & lbl_Codigo.Text & " AND X_VENDA_ORDEM = 1")
                        Else
                            ' With a numeric txt_CME, every copied item gets that code and lbl_CME
                            ' as its description. Single quotes in the description are doubled so
                            ' the text stays a valid SQL string literal: a ' inside it becomes ''.
                            .Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (" & _
                                                                                  "CD_LANCAMENTO, " & _
                                                                                  "CD_ITEM, " & _
                                                                                  "CD_ITEM_CADASTRO, " & _
                                                                                  "CD_CME, " & _
                                                                                  "DS_CME, " & _
                                                                                  "CD_LOTE, " & _
                                                                                  "CD_MATERIAL, " & _
                                                                                  "CD_USUARIO, " & _
                                                                                  "NR_QUANTIDADE, " & _
                                                                                  "VL_UNITARIO, " & _
                                                                                  "VL_TOTAL, " & _
                                                                                  "DS_MATERIAL, " & _
                                                                                  "DS_UNIDADE, " & _
                                                                                  "CD_IMPORTACAO, " & _
                                                                                  "AL_ICMS, " & _
                                                                                  "AL_IPI, " & _
                                                                                  "PR_REDUCAO, " & _
                                                                                  "DS_OBS               , " & _
                                                                                  "NR_ITEM_ORDEM_COMPRA, " & _
                                                                                  "DS_PEDIDO_COMPRA_NFE" & _
                                                                              ")" & _
                                    "SELECT                                " & lbl_Codigo.Text & ", " & _
                                           "CD_ITEM, " & _
                                           "CD_ITEM, " & _
                                           "" & txt_CME.Text & ", " & _
                                           "'" & Replace(lbl_CME.Text, "'", "''") & "', " & _
                                           "CD_LOTE, " & _
                                           "CD_MATERIAL, " & _
                                           "" & Codigo_Usuario & ", " & _
                                           "NR_QUANTIDADE, " & _
                                           "VL_UNITARIO, " & _
                                           "VL_TOTAL, " & _
                                           "DS_MATERIAL, " & _
                                           "DS_UNIDADE, " & _
                                           "CD_LANCAMENTO, " & _
                                           "AL_ICMS, " & _
                                           "AL_IPI, " & _
                                           "PR_REDUCAO, " & _
                                           "DS_INFO_ADICIONAL_NFE, " & _
                                           "NR_ITEM_ORDEM_COMPRA, " & _
                                           "DS_PEDIDO_COMPRA_NFE  " & _
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " & _
                                    "WHERE CD_LANCAMENTO = " & lbl_Codigo.Text & " AND X_VENDA_ORDEM = 1")
                        End If
                    End With
                    ' The same order applies here: renumber the staged rows first, then reload the
                    ' grid.
                    Ajusta_NrItens()
                    Carrega_Grid()
                End If
            End If
            ' Clearing the code again also covers the path where no header was found and the
            ' second query never ran.
            Codigo_Pesquisado = 0
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

End Class
