' Turns the current user's rows in TMP_IMPORTAR_LANCAMENTOS into one "other notes" document. That
' document is a header row in TBL_NOTAS_EMITIDAS plus one row per product in
' TBL_NOTAS_EMITIDAS_ITENS or per service in TBL_NOTAS_EMITIDAS_SERVICOS.
' Gera_Nota_Outras_Faturamento validates the form, opens a transaction and inserts the header that
' cmb_Tipo selects, then reads back its identity. It then walks the temporary rows in
' CD_IMPORTACAO order, resolving stock nature (Cod_CME, Ds_CME) and tax rates (Aliquota_*) into
' values held outside the method before each row insert. After the transaction is finalized,
' sales-order imports are handed to _importacaoOtrasNotasServico one import code at a time.
' Parameterized writes go through Executar_Comando_Parametros on the shared connection CnBanco, so
' they share whatever transaction that connection holds.
Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole document in one pass. X_Faturamento_Chamou changes four things. It
    ''' restricts the rows read to those with a document type. It skips the budget status and
    ''' discount updates. It skips copying the document type onto the header at the end. It switches
    ''' the final message to one that shows the new note's code.
    ''' </summary>
    Private Sub Gera_Nota_Outras_Faturamento(ByVal X_Faturamento_Chamou As Boolean)

        ' Any exception raised after this point lands in the Catch below. That includes exceptions
        ' raised in the middle of the transaction. The Catch cancels the transaction and reports
        ' the error, so no partial document is finalized by this method.
        Try
            ' Each check only flags its own control and never exits. This way every missing code
            ' is marked together and judged once by Verifica_ErrorProvider below. IsNumeric
            ' rejects empty text, so a blank field is flagged the same way as a non-numeric one.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente,
                                   "Código do Cliente é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Carteira,
                                   "Código da Carteira é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_FrPagto,
                                   "Código da Forma de Pagamento é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Vendedor,
                                   "Código do Vendedor é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Frete.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Frete,
                                   "Código do Frete é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            ' The form's product stock nature is required only when X_Natureza_Produto is
            ' unchecked. When it is checked, the nature is resolved row by row inside the loop
            ' instead, so the text box may be left empty.
            If Not X_Natureza_Produto.Checked Then
                If Not IsNumeric(txt_CME.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_CME,
                                       "Código da Natureza de Estoque é Obrigatório.",
                                       ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This mirrors the product rule for services. The form's service nature code is
            ' demanded only when per-row resolution for services (X_Natureza_Servico) is off.
            If Not X_Natureza_Servico.Checked Then
                If Not IsNumeric(txt_CME_Servico.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_CME_Servico,
                                       "Código da Natureza de Estoque do Serviço é Obrigatório.",
                                       ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' If any control was flagged, the user is warned and focus moves to the first problem.
            ' Nothing has been written yet because the transaction has not started, so leaving
            ' here needs no cleanup.
            If Verifica_ErrorProvider(Me,
                                      frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider,
                                    Me)

                Exit Sub

            End If

            ' Confirmation is asked only when frm_Importar holds "frm_Outras_Notas"; other callers
            ' go straight on. MsgBox returns 7 (vbNo) when No is pressed. DefaultButton2 makes No
            ' the default, so pressing Enter cancels the import.
            If frm_Importar = "frm_Outras_Notas" Then
                If MsgBox("Confirma Importação dos Dados Listados Abaixo?",
                          MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = 7 Then

                    Exit Sub

                End If
            End If

            ' DoEvents lets the status label repaint before the long run of database work. Without
            ' it, the message would not appear until the method returns.
            Me.st_Pesquisa.Text = "Aguarde... Gerando Nota Fiscal - Outras."
            System.Windows.Forms.Application.DoEvents()

            'Pega Indicador do Tipo de Presença
            Dim l_Presenca As Integer = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                           Me.Name,
                                                           "NR_IND_PRES",
                                                           "TBL_NOTAS_FATURAMENTO_CONFIGURACOES",
                                                           "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial,
                                                           "", "")

            ' The transaction opens only after validation and the presence lookup. A failed start
            ' or an earlier exit therefore leaves nothing to undo. Every write from here up to
            ' Transacao_Finalizar belongs to this transaction.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            ' Inserts the header row according to cmb_Tipo. The four branches differ only in
            ' CD_ORIGEM_DADOS (3, 4, 12, 6) and the DS_OBS prefix. CD_TIPODOCUMENTO starts as 5
            ' and CD_STATUS as 1 in all of them. The five ? placeholders bind, in order, client,
            ' carteira, forma de pagamento, frete and vendedor, which matches the column order.
            ' Company, branch, user and presence are concatenated in as literals. No header is
            ' inserted for any other index.
            Select Case Me.cmb_Tipo.SelectedIndex
                ' CONVERT style 112 yields an 8-character yyyymmdd string, so SUBSTRING(…, 1, 10)
                ' keeps it whole. As a result DT_EMISSAO and DT_LANCAMENTO receive the date alone,
                ' while DT_CADASTRO and DT_ATUALIZACAO receive the full GETDATE() value.
                Case 0 'ORÇAMENTO

                    Call Executar_Comando_Parametros("INSERT INTO DBO.TBL_NOTAS_EMITIDAS " &
                                    "(    CD_EMPRESA, " &
                                    "    CD_FILIAL, " &
                                    "    CD_ENTIDADE, " &
                                    "    CD_TIPODOCUMENTO, " &
                                    "    CD_ORIGEM_DADOS, " &
                                    "    CD_STATUS, " &
                                    "    CD_CARTEIRA, " &
                                    "    CD_FORMA_PAGAMENTO, " &
                                    "    CD_FRETE, " &
                                    "    CD_VENDEDOR, " &
                                    "    CD_USUARIO, " &
                                    "    CD_USUARIOAT, " &
                                    "    DT_EMISSAO, " &
                                    "    DT_LANCAMENTO, " &
                                    "    DT_CADASTRO, " &
                                    "    DT_ATUALIZACAO, " &
                                    "    DS_OBS, " &
                                    "    NR_IND_PRES" &
                                    ")VALUES " &
                                    "(" & Codigo_Empresa & ", " &
                                    "" & Codigo_Filial & ", " &
                                    "?, " &
                                    "5, " &
                                    "3, " &
                                    "1, " &
                                    "?, " &
                                    "?, " &
                                    "?, " &
                                    "?, " &
                                    "" & Codigo_Usuario & ", " &
                                    "" & Codigo_Usuario & ", " &
                                    "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                    "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                    "GETDATE(), " &
                                    "  " &
                                    " GETDATE(),      'Orçamento Nr.: ', " & l_Presenca & ")",
                                                     Me.txt_Cliente.Text, Me.txt_Carteira.Text, Me.txt_FrPagto.Text, Me.txt_Frete.Text, Me.txt_Vendedor.Text)
                ' For a sales order the origin is 4 and the observation starts with 'Pedido Nr.:
                ' '. This same index later drives the order processing that runs after the commit.
                Case 1 'PEDIDO DE VENDA
                    Call Executar_Comando_Parametros("INSERT INTO DBO.TBL_NOTAS_EMITIDAS " &
                                    "(    CD_EMPRESA, " &
                                    "    CD_FILIAL, " &
                                    "    CD_ENTIDADE, " &
                                    "    CD_TIPODOCUMENTO, " &
                                    "    CD_ORIGEM_DADOS, " &
                                    "    CD_STATUS, " &
                                    "    CD_CARTEIRA, " &
                                    "    CD_FORMA_PAGAMENTO, " &
                                    "    CD_FRETE, " &
                                    "    CD_VENDEDOR, " &
                                    "    CD_USUARIO, " &
                                    "    CD_USUARIOAT, " &
                                    "    DT_EMISSAO, " &
                                    "    DT_LANCAMENTO, " &
                                    "    DT_CADASTRO, " &
                                    "    DT_ATUALIZACAO, " &
                                    "    DS_OBS, " &
                                    "    NR_IND_PRES" &
                                    ")VALUES " &
                                    "(" & Codigo_Empresa & ", " &
                                    "" & Codigo_Filial & ", " &
                                    "?, " &
                                    " 5, " &
                                    "4, " &
                                    "1, " &
                                    "?, " &
                                    "?, " &
                                    "?, " &
                                    "?, " &
                                    "" & Codigo_Usuario & ", " &
                                    "" & Codigo_Usuario & ", " &
                                    "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                    "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                    "GETDATE(), " &
                                    "  " &
                                    " GETDATE(),      'Pedido Nr.: ', " & l_Presenca & ")",
                                                     Me.txt_Cliente.Text, Me.txt_Carteira.Text, Me.txt_FrPagto.Text, Me.txt_Frete.Text, Me.txt_Vendedor.Text)
                ' For a requisition the origin is 12 and the observation starts with 'Requisicao
                ' Nr.: '. Its rows later use the new note's code when taxes are computed.
                Case 2 'Requisicao
                    Call Executar_Comando_Parametros("INSERT INTO DBO.TBL_NOTAS_EMITIDAS " &
                                    "(    CD_EMPRESA, " &
                                    "    CD_FILIAL, " &
                                    "    CD_ENTIDADE, " &
                                    "    CD_TIPODOCUMENTO, " &
                                    "    CD_ORIGEM_DADOS, " &
                                    "    CD_STATUS, " &
                                    "    CD_CARTEIRA, " &
                                    "    CD_FORMA_PAGAMENTO, " &
                                    "    CD_FRETE, " &
                                    "    CD_VENDEDOR, " &
                                    "    CD_USUARIO, " &
                                    "    CD_USUARIOAT, " &
                                    "    DT_EMISSAO, " &
                                    "    DT_LANCAMENTO, " &
                                    "    DT_CADASTRO, " &
                                    "    DT_ATUALIZACAO, " &
                                    "    DS_OBS, " &
                                    "    NR_IND_PRES" &
                                    ")VALUES " &
                                    "(" & Codigo_Empresa & ", " &
                                    "" & Codigo_Filial & ", " &
                                    "?, " &
                                    "5, " &
                                    "12, " &
                                    "1, " &
                                    "?, " &
                                    "?, " &
                                    "?, " &
                                    "?, " &
                                    "" & Codigo_Usuario & ", " &
                                    "" & Codigo_Usuario & ", " &
                                    "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                    "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                    "GETDATE(), " &
                                    "  " &
                                    " GETDATE(),      'Requisicao Nr.: ', " & l_Presenca & ")",
                                                     Me.txt_Cliente.Text, Me.txt_Carteira.Text, Me.txt_FrPagto.Text, Me.txt_Frete.Text, Me.txt_Vendedor.Text)
                ' For a service order the origin is 6 and the observation starts with 'Ordem de
                ' Servico Nr.: '. Tax handling for its rows otherwise follows the requisition
                ' branch.
                Case 3  ' ORDEM DE SERVICO
                    Call Executar_Comando_Parametros("INSERT INTO DBO.TBL_NOTAS_EMITIDAS " &
                                    "(    CD_EMPRESA, " &
                                    "    CD_FILIAL, " &
                                    "    CD_ENTIDADE, " &
                                    "    CD_TIPODOCUMENTO, " &
                                    "    CD_ORIGEM_DADOS, " &
                                    "    CD_STATUS, " &
                                    "    CD_CARTEIRA, " &
                                    "    CD_FORMA_PAGAMENTO, " &
                                    "    CD_FRETE, " &
                                    "    CD_VENDEDOR, " &
                                    "    CD_USUARIO, " &
                                    "    CD_USUARIOAT, " &
                                    "    DT_EMISSAO, " &
                                    "    DT_LANCAMENTO, " &
                                    "    DT_CADASTRO, " &
                                    "    DT_ATUALIZACAO, " &
                                    "    DS_OBS, " &
                                    "    NR_IND_PRES" &
                                    ")VALUES " &
                                    "(" & Codigo_Empresa & ", " &
                                    "" & Codigo_Filial & ", " &
                                    "?, " &
                                    " 5, " &
                                    "6, " &
                                    "1, " &
                                    "?, " &
                                    "?, " &
                                    "?, " &
                                    "?, " &
                                    "" & Codigo_Usuario & ", " &
                                    "" & Codigo_Usuario & ", " &
                                    "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                    "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                    "GETDATE(), " &
                                    "  " &
                                    " GETDATE(),      'Ordem de Servico Nr.: ', " & l_Presenca & ")",
                                                     Me.txt_Cliente.Text, Me.txt_Carteira.Text, Me.txt_FrPagto.Text, Me.txt_Frete.Text, Me.txt_Vendedor.Text)
            End Select

            ' Busca_Identity on TBL_NOTAS_EMITIDAS returns the key of the header just inserted.
            ' This string is used as the CD_NOTA literal in every item insert, update and
            ' GravarMD5 filter that follows. It is also the code shown to the user and stored in
            ' Codigo_Pesquisado.
            Dim l_Pedido_Venda As String = Busca_Identity("TBL_NOTAS_EMITIDAS")

            ' GravarMD5 is called with a key filter and table name after each write to a header or
            ' product row. Here it covers the new header. It is called again whenever DS_OBS or
            ' CD_TIPODOCUMENTO changes later.
            Call GravarMD5($"CD_NOTA = {l_Pedido_Venda}",
                           "TBL_NOTAS_EMITIDAS", "")

            ' Remembers the last CD_IMPORTACAO handled in the budget branch. A run of consecutive
            ' rows from the same budget then triggers the budget updates only once.
            Dim l_Importacao_Anterior As String = ""

            ' A non-numeric identity skips the whole item section and goes straight to finalizing
            ' the transaction. The header is then left with no items.
            If IsNumeric(l_Pedido_Venda) Then

                Dim Rst_Itens As New ADODB.Recordset
                Dim St_Where As String = ""

                ' Rst_SEL is reused for the per-row SEL_MATERIAIS lookups. Each lookup closes it
                ' after use, and it is closed again before reopening if it is still open.
                Dim Rst_SEL As New ADODB.Recordset
                Rst_SEL.ActiveConnection = CnBanco
                Rst_SEL.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' A client-side cursor makes RecordCount report the real number of rows; a
                ' server-side forward-only cursor reports -1. That would break the RecordCount > 0
                ' test below.
                With Rst_Itens
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' A standalone import reads every temporary row of this user. When the faturamento
                ' screen calls, rows without CD_TIPO_DOCUMENTO are excluded. ORDER BY
                ' CD_IMPORTACAO keeps rows from the same source adjacent, which the change check
                ' on l_Importacao_Anterior relies on.
                If Not X_Faturamento_Chamou Then
                    St_Where = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, DS_OBS, X_SERVICO " &
                               "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                               "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                               "ORDER BY CD_IMPORTACAO"
                Else
                    St_Where = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, DS_OBS, X_SERVICO " &
                               "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                               "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                               "AND CD_TIPO_DOCUMENTO IS NOT NULL " &
                               "ORDER BY CD_IMPORTACAO"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                     Me.Name,
                                     0,
                                     Rst_Itens,
                                     St_Where)

                ' Cleared so St_Where can be reused for the per-row material lookups inside the
                ' loop.
                St_Where = System.String.Empty

                With Rst_Itens

                    ' With zero rows the loop is skipped entirely, so the header gets no products
                    ' or services.
                    If .RecordCount > 0 Then

                        ' Products and services are numbered separately, each starting at 1. The
                        ' first product and the first service therefore both get CD_ITEM 1, each
                        ' in its own table.
                        Dim l_Cont_Item As Integer = 1
                        Dim l_Cont_Item_Servico As Integer = 1
                        ' l_Numero_Orcamento receives the VL_DESCONTO of each budget read in the
                        ' budget branch below.
                        Dim l_Numero_Orcamento As String = ""

                        .MoveFirst()

                        ' Starts from the nature typed on the form. Cod_CME and Ds_CME live
                        ' outside this method and keep their value from one row to the next, so
                        ' each branch below overwrites them before they are used.
                        Cod_CME = txt_CME.Text
                        Ds_CME = lbl_CME.Text

                        Do While Not .EOF

                            ' For a product row under per-row nature, the first source is the
                            ' CD_CME and DS_CME stored on the temporary row. That row is matched
                            ' by material, import code, item and user.
                            If X_Natureza_Produto.Checked And .Fields("X_SERVICO").Value = False Then

                                Cod_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                             Me.Name,
                                                             "CD_CME",
                                                             "TMP_IMPORTAR_LANCAMENTOS",
                                                             "CD_MATERIAL = " & Rst_Itens.Fields("CD_MATERIAL").Value &
                                                             " AND CD_IMPORTACAO = " & Rst_Itens.Fields("CD_IMPORTACAO").Value &
                                                             " AND CD_ITEM = " & Rst_Itens.Fields("CD_ITEM").Value &
                                                             " AND CD_USUARIO = " & Codigo_Usuario,
                                                             "", "")

                                Ds_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                            Me.Name,
                                                            "DS_CME",
                                                            "TMP_IMPORTAR_LANCAMENTOS",
                                                            "CD_MATERIAL = " & Rst_Itens.Fields("CD_MATERIAL").Value &
                                                            " AND CD_IMPORTACAO = " & Rst_Itens.Fields("CD_IMPORTACAO").Value &
                                                            " AND CD_ITEM = " & Rst_Itens.Fields("CD_ITEM").Value &
                                                            " AND CD_USUARIO = " & Codigo_Usuario,
                                                            "", "")

                                ' When the temporary row has no numeric nature, the code falls
                                ' back to the material's registration in SEL_MATERIAIS.
                                If Not IsNumeric(Cod_CME) Then

                                    With Rst_SEL
                                        ' State 1 is adStateOpen. The recordset is closed first so
                                        ' it can be reopened for this row's material.
                                        If .State = 1 Then
                                            .Close()
                                        End If

                                        St_Where = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                                                   "FROM DBO.SEL_MATERIAIS " &
                                                   "WHERE (CD_MATERIAL = " & Rst_Itens.Fields("CD_MATERIAL").Value & ")"

                                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                             Me.Name,
                                                             0,
                                                             Rst_SEL,
                                                             St_Where)

                                        St_Where = System.String.Empty

                                        ' If the entity's UF equals the branch's UF, the DUF
                                        ' columns are used; otherwise the FUF columns are used.
                                        ' For example, "SP" and "SP" pick CD_CME_DUF, while "SP"
                                        ' and "RJ" pick CD_CME_FUF. A DBNull becomes "", which
                                        ' then fails the numeric check below.
                                        If Ds_UF_Entidade = Ds_UF_Filial Then
                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                Cod_CME = .Fields("CD_CME_DUF").Value
                                            Else
                                                Cod_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                                Ds_CME = .Fields("DS_CME_DUF").Value
                                            Else
                                                Ds_CME = ""
                                            End If
                                        Else
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                Cod_CME = .Fields("CD_CME_FUF").Value
                                            Else
                                                Cod_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                                Ds_CME = .Fields("DS_CME_FUF").Value
                                            Else
                                                Ds_CME = ""
                                            End If
                                        End If

                                        .Close()
                                    End With

                                End If

                                ' If the product still has no numeric nature, the method stops. It
                                ' cancels the transaction opened above, names the product so the
                                ' registration can be corrected, closes the item recordset and
                                ' leaves without finalizing anything.
                                If Not IsNumeric(Cod_CME) Then
                                    Call Transacao_Cancelar(Me)
                                    MsgBox("Natureza do Estoque do Produto: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine &
                                           "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].",
                                           MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    Rst_Itens = Nothing
                                    Exit Sub

                                End If

                            End If

                            ' For a service under per-row nature, the nature always comes from
                            ' SEL_MATERIAIS by CD_MATERIAL, using the same UF rule. The CD_CME
                            ' stored on the temporary row is not consulted for services.
                            If X_Natureza_Servico.Checked And .Fields("X_SERVICO").Value = True Then

                                With Rst_SEL
                                    If .State = 1 Then
                                        .Close()
                                    End If

                                    St_Where = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                                               "FROM DBO.SEL_MATERIAIS " &
                                               "WHERE (CD_MATERIAL = " & Rst_Itens.Fields("CD_MATERIAL").Value & ")"

                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                         Me.Name,
                                                         0,
                                                         Rst_SEL,
                                                         St_Where)

                                    St_Where = System.String.Empty

                                    If Ds_UF_Entidade = Ds_UF_Filial Then
                                        If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                            Cod_CME = .Fields("CD_CME_DUF").Value
                                        Else
                                            Cod_CME = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                            Ds_CME = .Fields("DS_CME_DUF").Value
                                        Else
                                            Ds_CME = ""
                                        End If
                                    Else
                                        If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                            Cod_CME = .Fields("CD_CME_FUF").Value
                                        Else
                                            Cod_CME = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                            Ds_CME = .Fields("DS_CME_FUF").Value
                                        Else
                                            Ds_CME = ""
                                        End If
                                    End If

                                    .Close()
                                End With

                                ' A service without a numeric nature ends the run the same way as
                                ' a product does. The transaction is cancelled, the service is
                                ' named, and the method leaves with the form open.
                                If Not IsNumeric(Cod_CME) Then
                                    Call Transacao_Cancelar(Me)
                                    MsgBox("Natureza do Estoque do Serviço: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine &
                                           "Favor Verificar Configurações.",
                                           MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    Rst_Itens = Nothing
                                    Exit Sub
                                End If

                            End If

                            ' Sets the tax rates for this row. Rates are comma-decimal strings
                            ' such as "0,00". They reach the SQL text only after CDbl and a
                            ' comma-to-dot replacement.
                            Select Case Me.cmb_Tipo.SelectedIndex
                                Case 0 ' ORCAMENTO

                                    ' In a budget the ICMS rate comes from Get_Aliquota_ICMS,
                                    ' called with the budget's CD_IMPORTACAO. The requisition and
                                    ' service-order branches pass the new note's code instead. All
                                    ' service rates are zeroed for budgets.
                                    If IsNumeric(Rst_Itens.Fields("CD_IMPORTACAO").Value) Then
                                        ' Pega o Modo do ICMS
                                        Call Get_Aliquota_ICMS(Rst_Itens.Fields("CD_MATERIAL").Value,
                                                               Rst_Itens.Fields("CD_IMPORTACAO").Value,
                                                               Cod_CME,
                                                               True)
                                        Aliquota_ISS = "0,00"
                                        Aliquota_INSS = "0,00"
                                        Aliquota_IRRF = "0,00"
                                        Aliquota_CSLL = "0,00"
                                    Else
                                        Aliquota_ICMS = "0,00"
                                        Aliquota_ISS = "0,00"
                                        Aliquota_INSS = "0,00"
                                        Aliquota_IRRF = "0,00"
                                        Aliquota_CSLL = "0,00"
                                    End If
                                    Exit Select

                                Case 1 ' PEDIDO DE VENDA

                                    If IsNumeric(Rst_Itens.Fields("CD_IMPORTACAO").Value) Then
                                        ' In a sales order the ICMS rate is copied exactly as
                                        ' stored on the temporary row for this import, item and
                                        ' user, without recomputation. Service rates are always
                                        ' zero here.
                                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                           Me.Name,
                                                                           "AL_ICMS",
                                                                           "TMP_IMPORTAR_LANCAMENTOS",
                                                                           "CD_IMPORTACAO = " & Rst_Itens.Fields("CD_IMPORTACAO").Value &
                                                                           " AND CD_ITEM = " & Rst_Itens.Fields("CD_ITEM").Value &
                                                                           " AND CD_USUARIO = " & Codigo_Usuario,
                                                                           "", "")
                                        Aliquota_ISS = "0,00"
                                        Aliquota_INSS = "0,00"
                                        Aliquota_IRRF = "0,00"
                                        Aliquota_CSLL = "0,00"
                                    Else
                                        Aliquota_ICMS = "0,00"
                                        Aliquota_ISS = "0,00"
                                        Aliquota_INSS = "0,00"
                                        Aliquota_IRRF = "0,00"
                                        Aliquota_CSLL = "0,00"
                                    End If
                                    Exit Select

                                Case 2 ' REQUISICAO

                                    If IsNumeric(Rst_Itens.Fields("CD_IMPORTACAO").Value) Then
                                        ' In a requisition, product rows get an ICMS rate computed
                                        ' against the new note. Service rows get ICMS zero, and
                                        ' Get_Impostos_Servicos sets the service rates from the
                                        ' material, the note and the resolved nature.
                                        If Rst_Itens.Fields("X_SERVICO").Value = False Then
                                            ' Pega o Modo do ICMS
                                            Call Get_Aliquota_ICMS(Rst_Itens.Fields("CD_MATERIAL").Value,
                                                                   l_Pedido_Venda,
                                                                   Cod_CME,
                                                                   True)
                                            Aliquota_ISS = "0,00"
                                            Aliquota_INSS = "0,00"
                                            Aliquota_IRRF = "0,00"
                                            Aliquota_CSLL = "0,00"
                                        Else
                                            Aliquota_ICMS = "0,00"
                                            Call Get_Impostos_Servicos(Rst_Itens.Fields("CD_MATERIAL").Value,
                                                                       l_Pedido_Venda,
                                                                       Cod_CME)
                                        End If
                                    Else
                                        Aliquota_ICMS = "0,00"
                                    End If

                                Case 3 ' ORDEM DE SERVICO

                                    ' A service order uses the same rules as a requisition. Rows
                                    ' without a numeric import code reset all five rates to zero.
                                    If IsNumeric(Rst_Itens.Fields("CD_IMPORTACAO").Value) Then
                                        If Rst_Itens.Fields("X_SERVICO").Value = False Then
                                            ' Pega o Modo do ICMS
                                            Call Get_Aliquota_ICMS(Rst_Itens.Fields("CD_MATERIAL").Value,
                                                                   l_Pedido_Venda,
                                                                   Cod_CME,
                                                                   True)
                                            Aliquota_ISS = "0,00"
                                            Aliquota_INSS = "0,00"
                                            Aliquota_IRRF = "0,00"
                                            Aliquota_CSLL = "0,00"
                                        Else
                                            Aliquota_ICMS = "0,00"
                                            Call Get_Impostos_Servicos(Rst_Itens.Fields("CD_MATERIAL").Value,
                                                                       l_Pedido_Venda,
                                                                       Cod_CME)
                                        End If
                                    Else
                                        Aliquota_ICMS = "0,00"
                                        Aliquota_ISS = "0,00"
                                        Aliquota_INSS = "0,00"
                                        Aliquota_IRRF = "0,00"
                                        Aliquota_CSLL = "0,00"
                                    End If

                            End Select

                            ' With per-row product nature off, the form's nature is restored
                            ' before every insert. This runs whether the row is a product or a
                            ' service. It keeps a nature looked up for an earlier row from
                            ' carrying into this one through the shared Cod_CME.
                            If Not X_Natureza_Produto.Checked AndAlso IsNumeric(txt_CME.Text) Then
                                Cod_CME = txt_CME.Text
                                Ds_CME = lbl_CME.Text
                            End If

                            Me.st_Pesquisa.Text = "Aguarde... Gravando Itens - Outras."
                            System.Windows.Forms.Application.DoEvents()

                            ' X_SERVICO decides the target table. False writes to
                            ' TBL_NOTAS_EMITIDAS_ITENS using l_Cont_Item. True writes to
                            ' TBL_NOTAS_EMITIDAS_SERVICOS using l_Cont_Item_Servico.
                            If Rst_Itens.Fields("X_SERVICO").Value = False Then

                                ' INSERT … SELECT copies the temporary row chosen by user and
                                ' CD_ITEM. It fills in the note code, item counter, user and ICMS
                                ' as literals. The three ? bind to vendedor, Cod_CME and Ds_CME in
                                ' that order, and DS_OBS goes into DS_INFO_ADICIONAL_NFE. ICMS is
                                ' converted as follows: "12,50" passes CDbl to 12.5, becomes
                                ' "12,5" as text, then "12.5" in the SQL.
                                Call Executar_Comando_Parametros("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                                "(CD_NOTA, " &
                                                "   CD_ITEM, " &
                                                "   CD_VENDEDOR, " &
                                                "   CD_MATERIAL, " &
                                                "   CD_USUARIO, " &
                                                "   CD_USUARIOAT, " &
                                                "   CD_CME, " &
                                                "   DS_CME, " &
                                                "   CD_TIPO_EMBALAGEM, " &
                                                "   CD_LOTE, " &
                                                "   NR_QUANTIDADE, " &
                                                "   AL_ICMS, " &
                                                "   PR_REDUCAO, " &
                                                "   AL_IPI, " &
                                                "   VL_UNITARIO, " &
                                                "   VL_TOTAL, " &
                                                "   DS_MATERIAL, " &
                                                "   DS_UNIDADE, " &
                                                "   DS_INFO_ADICIONAL_NFE," &
                                                "   DT_ATUALIZACAO, " &
                                                "   X_PROMOCAO, " &
                                                "   CD_NOME_PROMOCAO, " &
                                                "   DT_INICIO_PROMOCAO, " &
                                                "   DT_FIM_PROMOCAO, " &
                                                "   NR_ITEM_ORDEM_COMPRA, " &
                                                "   DS_PEDIDO_COMPRA_NFE)" &
                                                "SELECT " &
                                                "                                " & l_Pedido_Venda & ", " &
                                                "" & l_Cont_Item & ", " &
                                                "?, " &
                                                "CD_MATERIAL, " &
                                                "" & Codigo_Usuario & ", " &
                                                "" & Codigo_Usuario & ", " &
                                                "?, " &
                                                "?, " &
                                                "CD_TIPO_EMBALAGEM, " &
                                                "CD_LOTE, " &
                                                "NR_QUANTIDADE, " &
                                                "" & Replace(CDbl(Aliquota_ICMS), ",", ".") & ", " &
                                                "PR_REDUCAO, " &
                                                "AL_IPI, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "DS_MATERIAL, " &
                                                "DS_UNIDADE, " &
                                                "DS_OBS, " &
                                                "               GETDATE(), " &
                                                "    X_PROMOCAO, " &
                                                "    CD_NOME_PROMOCAO, " &
                                                "    DT_INICIO_PROMOCAO, " &
                                                "    DT_FIM_PROMOCAO, " &
                                                "    NR_ITEM_ORDEM_COMPRA, " &
                                                "    DS_PEDIDO_COMPRA_NFE " &
                                                "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                "WHERE CD_USUARIO = " & Codigo_Usuario & " " &
                                                "AND CD_ITEM = " & Rst_Itens.Fields("CD_ITEM").Value,
                                                txt_Vendedor.Text, Cod_CME, Ds_CME)

                                ' The filter uses the counter before it is incremented, so it
                                ' matches the CD_ITEM that was just inserted.
                                Call GravarMD5($"CD_NOTA = {l_Pedido_Venda} AND CD_ITEM = {l_Cont_Item}",
                                               "TBL_NOTAS_EMITIDAS_ITENS", "")

                                l_Cont_Item = l_Cont_Item + 1

                            Else

                                ' Writes a service row: CD_MATERIAL becomes CD_SERVICO and
                                ' DS_MATERIAL becomes DS_SERVICO. The four service rates are
                                ' embedded as dot-decimal literals in the order ISS, IRRF, INSS,
                                ' CSLL, which matches the column list. No GravarMD5 call follows a
                                ' service insert here.
                                Call Executar_Comando_Parametros("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_SERVICOS " &
                                                "(CD_NOTA, " &
                                                "   CD_ITEM, " &
                                                "   CD_VENDEDOR, " &
                                                "   CD_SERVICO, " &
                                                "   CD_USUARIO, " &
                                                "   CD_USUARIOAT, " &
                                                "   CD_CME, " &
                                                "   DS_CME, " &
                                                "   NR_QUANTIDADE, " &
                                                "   VL_UNITARIO, " &
                                                "   VL_TOTAL, " &
                                                "   AL_ISS, " &
                                                "   AL_IRRF, " &
                                                "   AL_INSS, " &
                                                "   AL_CSLL, " &
                                                "   DS_SERVICO, " &
                                                "   DS_UNIDADE, " &
                                                "   DT_ATUALIZACAO)" &
                                                "SELECT " &
                                                "                                   " & l_Pedido_Venda & ", " &
                                                "" & l_Cont_Item_Servico & ", " &
                                                "?, " &
                                                "CD_MATERIAL, " &
                                                "" & Codigo_Usuario & ", " &
                                                "" & Codigo_Usuario & ", " &
                                                "?, " &
                                                "?, " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "" & Replace(CDbl(Aliquota_ISS), ",", ".") & ", " &
                                                "" & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " &
                                                "" & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " &
                                                "" & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " &
                                                "DS_MATERIAL, " &
                                                "DS_UNIDADE, " &
                                                "GETDATE() " &
                                                "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                "WHERE CD_USUARIO = " & Codigo_Usuario & " " &
                                                "AND CD_ITEM = " & Rst_Itens.Fields("CD_ITEM").Value & "",
                                                txt_Vendedor.Text, Cod_CME, Ds_CME)

                                l_Cont_Item_Servico = l_Cont_Item_Servico + 1

                            End If

                            ' The stored procedure recalculates the note's volumes after every
                            ' row, not once at the end, so the totals reflect the items written so
                            ' far. It runs on CnBanco inside the open transaction.
                            CnBanco.Execute("SP_CALCULA_VOLUMES_NOTAS_EMITIDAS " & l_Pedido_Venda & ", " & Codigo_Empresa)

                            ' Only budgets have per-import follow-up inside the loop; the other
                            ' document types do nothing here.
                            Select Case Me.cmb_Tipo.SelectedIndex
                                Case 0 'ORÇAMENTO
                                    If IsNumeric(Rst_Itens.Fields("CD_IMPORTACAO").Value) Then
                                        ' This runs once per run of equal import codes. For
                                        ' example, rows with CD_IMPORTACAO 10, 10, 11 trigger it
                                        ' at the first 10 and at the 11. ToString is needed
                                        ' because the field value is compared with a String.
                                        If l_Importacao_Anterior <> Rst_Itens.Fields("CD_IMPORTACAO").Value.ToString Then
                                            l_Importacao_Anterior = Rst_Itens.Fields("CD_IMPORTACAO").Value
                                            ' Setting the budget's status to 2 and moving its
                                            ' discount happen only in the standalone import. The
                                            ' DS_OBS append below happens in both modes.
                                            If Not X_Faturamento_Chamou Then
                                                Me.st_Pesquisa.Text = "Aguarde... Atualizando Status do Orçamento."
                                                System.Windows.Forms.Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS " &
                                                                "SET CD_STATUS = 2 " &
                                                                "WHERE CD_ORCAMENTO = " & l_Importacao_Anterior)

                                                Call GravarMD5($"CD_ORCAMENTO = {l_Importacao_Anterior}", "TBL_ORCAMENTOS", "")

                                                l_Numero_Orcamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                                        Me.Name,
                                                                                        "VL_DESCONTO",
                                                                                        "TBL_ORCAMENTOS",
                                                                                        "CD_ORCAMENTO = " & l_Importacao_Anterior,
                                                                                        "", "")
                                                ' Only a numeric, positive discount is added. It is
                                                ' added to VL_DESCONTO of the header row matched by
                                                ' CD_LANCAMENTO. The value is written as a
                                                ' dot-decimal literal, so 15,5 becomes 15.5.
                                                If IsNumeric(l_Numero_Orcamento) AndAlso CDbl(l_Numero_Orcamento) > 0 Then
                                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                                                                    "SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(l_Numero_Orcamento), ",", ".") &
                                                                    " WHERE CD_LANCAMENTO = " & l_Pedido_Venda)
                                                End If
                                            End If
                                            ' Appends each budget code surrounded by spaces.
                                            ' 'Orçamento Nr.: ' first becomes 'Orçamento Nr.:  10
                                            ' ' and then 'Orçamento Nr.:  10  11 '.
                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                                                            "SET DS_OBS = DS_OBS + ' " & l_Importacao_Anterior & " ' " &
                                                            "WHERE CD_NOTA = " & l_Pedido_Venda)

                                            Call GravarMD5($"CD_NOTA = {l_Pedido_Venda}",
                                                           "TBL_NOTAS_EMITIDAS", "")

                                        End If
                                    End If

                                Case 1  'Pedido de Venda

                                Case 2  'Requisicao Interna

                                Case 3 ' ORDEM DE SERVICO

                            End Select

                            ' DoEvents keeps the form responsive between rows. MoveNext advances
                            ' the recordset; without it the loop would never reach EOF.
                            System.Windows.Forms.Application.DoEvents()
                            .MoveNext()

                        Loop

                    End If

                    ' Standalone only: the CD_TIPO_DOCUMENTO of the first row in CD_IMPORTACAO
                    ' order is copied onto the header, replacing the 5 set at insert. The header's
                    ' hash is then refreshed.
                    If Not X_Faturamento_Chamou Then
                        .MoveFirst()
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                                        "SET CD_TIPODOCUMENTO = " & Rst_Itens.Fields("CD_TIPO_DOCUMENTO").Value & " " &
                                        "WHERE CD_NOTA = " & l_Pedido_Venda)

                        Call GravarMD5($"CD_NOTA = {l_Pedido_Venda}",
                                       "TBL_NOTAS_EMITIDAS", "")
                    End If

                    .Close()
                End With

                ' Releases both recordsets once the item section is done.
                Rst_Itens = Nothing

                Rst_SEL = Nothing

            End If

            ' Commits every write made since Transacao_Iniciar. If this fails, the method leaves
            ' without a success message and the form stays open.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            ' Only sales orders (index 1) get post-commit processing. It runs after the
            ' transaction has been finalized, so its writes are not undone along with the note.
            Select Case cmb_Tipo.SelectedIndex
                Case 1
                    ' i holds the last import code handled. Each change of code triggers one call.
                    ' If the repository returns the rows of one code consecutively, each order is
                    ' processed once.
                    Dim i = 0

                    For Each _impLancamento In _pedidoRepositorio.BuscarLancamentosTemporarios(Codigo_Usuario)
                        If i <> _impLancamento.CodigoImportacao Then
                            i = _impLancamento.CodigoImportacao

                            Dim finalizacaoParcial = False
                            ' In a partial import the user is warned that the status flow is not
                            ' validated. The user is then asked, per order, whether to mark it as
                            ' partially finished. Yes sets finalizacaoParcial, and No (the
                            ' default) marks the order as finished.
                            If cmb_Importar_Parcial.Text = "Sim" Then
                                MsgBox($"Importação Configurada para Importação Parcial!{vbNewLine}" &
                                                $"A Configuração do Fluxograma de Status dos Pedidos não Será Validada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                finalizacaoParcial = MsgBox($"Confirma Atualizar Status do Pedido [{_impLancamento.CodigoImportacao}] como Importação Parcial?" & vbNewLine &
                                                                           "[Não] - Status do Pedido como Finalizado." & vbNewLine &
                                                                           "[Sim] - Status do Pedido como Finalizado Parcialmente.", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes
                            End If

                            ' Hands the order code, the new note's code, the partial-import flag
                            ' and the user's choice to ImportacaoPedidos. Any non-empty text it
                            ' returns is shown as a warning, and the loop continues with the next
                            ' order.
                            Dim msgPedido = _importacaoOtrasNotasServico.ImportacaoPedidos(_impLancamento.CodigoImportacao, l_Pedido_Venda, cmb_Importar_Parcial.Text = "Sim", finalizacaoParcial, True)
                            If Not String.IsNullOrEmpty(msgPedido) Then
                                MsgBox(msgPedido, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            End If

                            ' Refreshes the header's hash after each order is processed.
                            Call GravarMD5($"CD_NOTA = {l_Pedido_Venda}",
                                           "TBL_NOTAS_EMITIDAS", "")

                        End If
                    Next

            End Select

            ' The standalone import shows a generic success message. The faturamento path shows
            ' the code of the new note.
            If Not X_Faturamento_Chamou Then
                MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!",
                       MsgBoxStyle.Information,
                       My.Application.Info.Title)
            Else
                MsgBox("Lançamento de Outras Notas Gerado com Sucesso!" & vbNewLine &
                       "Código do Lançamento em Outras Notas Fiscais: " & l_Pedido_Venda,
                       MsgBoxStyle.Information,
                       My.Application.Info.Title)
            End If

            ' Codigo_Pesquisado is declared outside this method and keeps the new note's code
            ' after the form closes.
            Codigo_Pesquisado = l_Pedido_Venda
            l_Pedido_Venda = String.Empty
            l_Importacao_Anterior = String.Empty

            ' The form closes only on this success path. Every earlier Exit Sub leaves it open so
            ' the user can correct the problem.
            Me.Close()

        Catch Ex As Exception
            ' The inner Try swallows any failure of the cancel itself, so the original exception
            ' is still reported. The cancel is attempted even when the failure happened outside
            ' the transaction.
            Try
                Call Transacao_Cancelar(Me)
            Catch ExC As Exception
            End Try
            ' Reports the exception message together with the method's own name, obtained by
            ' reflection, and the form name.
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs one SQL statement on CnBanco with positional ? placeholders filled from p_Valores in
    ''' order. Because it uses the same connection, it joins any open transaction. The number of
    ''' values must match the number of placeholders, since each value becomes exactly one
    ''' parameter.
    ''' </summary>
    Private Sub Executar_Comando_Parametros(ByVal p_Sql As String, ByVal ParamArray p_Valores() As Object)
        Dim l_Comando As New ADODB.Command
        l_Comando.ActiveConnection = CnBanco
        l_Comando.CommandType = ADODB.CommandTypeEnum.adCmdText
        l_Comando.CommandText = p_Sql
        For Each l_Valor As Object In p_Valores
            ' Convert.ToString returns an empty string for Nothing, so a missing value is sent as
            ' "" rather than NULL.
            Dim l_Texto As String = If(Convert.ToString(l_Valor), "")
            ' Every value is sent as adVarWChar input text, and the server converts it to the
            ' column's type; for example, txt_Cliente "123" fills CD_ENTIDADE. The size is the
            ' text length but never less than 1, so an empty string still gets a positive size.
            l_Comando.Parameters.Append(l_Comando.CreateParameter("",
                                                                  ADODB.DataTypeEnum.adVarWChar,
                                                                  ADODB.ParameterDirectionEnum.adParamInput,
                                                                  Math.Max(1, l_Texto.Length),
                                                                  l_Texto))
        Next
        ' No recordset is expected back. Any error raised here propagates to the caller's Catch,
        ' which cancels the transaction.
        l_Comando.Execute()
    End Sub

End Class
