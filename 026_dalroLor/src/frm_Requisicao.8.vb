' Fills a requisition form from client data, links requisition items to a service order, and works
' out a product's ICMS rate. Every routine builds its SQL by joining text, sending numeric text
' from the form through Valor_Numerico_SQL. Each routine reads ADODB recordsets on
' ConexaoBd.CnBanco and writes progress to frm_Principal's status bar, calling DoEvents so it
' repaints. The routines share form controls (txt_Cliente, txt_Ordem_Servico, lbl_Cod) and the
' fields Aliquota_ICMS, Cod_CME and the default wallet and payment codes. Any exception is passed
' to Procedures.Trata_Erros with the method name added to the message.
Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

#Region "PROCEDURES"
    ''' <summary>
    ''' Turns form text into a number literal for SQL. Text that IsNumeric rejects becomes the word
    ''' NULL. Accepted text is parsed with the current culture and written with the invariant
    ''' culture, so under a comma-decimal culture "1,5" becomes "1.5".
    ''' </summary>
    Private Function Valor_Numerico_SQL(ByVal Texto As String) As String
        If Not IsNumeric(Texto) Then
            Return "NULL"
        End If
        Return CDec(Texto).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub Get_Dados_Padrao_Cliente()
        Try
            ' With no numeric client code nothing is looked up, and every field keeps what it
            ' already holds.
            If Not IsNumeric(txt_Cliente.Text) Then
                Exit Sub
            End If

            'Display SQL Code on StatusBar
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim Reg_Carteira As New ADODB.Recordset
            Dim SQL_Carteira As String = ""

            With Reg_Carteira
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives ADO a real RecordCount; the checks below rely on it
                ' being above zero.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With 'Reg_Carteira

            ' Reads the client's salesperson, wallet, payment method and note from the
            ' SEL_CLIENTES view.
            SQL_Carteira = "SELECT CD_VENDEDOR, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " & Valor_Numerico_SQL(Me.txt_Cliente.Text)

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Reg_Carteira, SQL_Carteira)

            SQL_Carteira = String.Empty

            With Reg_Carteira
                ' Only the first row is read. With no row the fields stay as they are, but the
                ' authorization checks after the recordset is closed still run.
                If .RecordCount > 0 Then
                    ' This CancelEventArgs is shared by both validating handlers called below; its
                    ' Cancel value is not read afterwards.
                    Dim e As New System.ComponentModel.CancelEventArgs
                    ' The client's own wallet takes priority. Otherwise both boxes are cleared and
                    ' Cod_Carteira_Padrao is tried; txt_Carteira_Validating then runs to look up
                    ' the wallet data for that code.
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                        Me.txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                        Me.lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    Else
                        Me.txt_Carteira.Text = ""
                        Me.lbl_Carteira.Text = ""
                        ' If the default code is not numeric either, txt_Carteira and lbl_Carteira
                        ' are left empty.
                        If IsNumeric(Me.Cod_Carteira_Padrao) Then
                            Me.txt_Carteira.Text = Me.Cod_Carteira_Padrao
                            Call Me.txt_Carteira_Validating(Me, e) 'Buscar Dados Carteira
                        End If 'If IsNumeric(Me.Cod_Carteira_Padrao) Then
                    End If
                    ' The payment method uses the same order as the wallet: the client's value,
                    ' then Cod_FrPagto_Padrao through txt_FrPagto_Validating, and otherwise empty
                    ' boxes.
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                        Me.txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                        Me.lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    Else
                        Me.txt_FrPagto.Text = ""
                        Me.lbl_FrPagto.Text = ""
                        If IsNumeric(Me.Cod_FrPagto_Padrao) Then
                            Me.txt_FrPagto.Text = Me.Cod_FrPagto_Padrao
                            Call Me.txt_FrPagto_Validating(Me, e) 'Buscar Dados FrPagto
                        End If 'If IsNumeric(Me.Cod_FrPagto_Padrao) Then
                    End If
                    ' A numeric salesperson code is copied, its ErrorProvider entry is given an
                    ' empty message, and its name is read from TBL_ENTIDADES.
                    If IsNumeric(.Fields("CD_VENDEDOR").Value) Then
                        Me.txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                        ' Happens before the name lookup, so a code that finds no row is still
                        ' accepted and only leaves lbl_Vendedor blank.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                        Dim Reg_Vendedor As New ADODB.Recordset
                        With Reg_Vendedor
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With
                        ' SQL_Carteira is reused for the salesperson query and cleared again right
                        ' after the open.
                        SQL_Carteira = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Valor_Numerico_SQL(Me.txt_Vendedor.Text)
                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Reg_Vendedor, SQL_Carteira)
                        SQL_Carteira = String.Empty
                        With Reg_Vendedor
                            ' If the salesperson code is not found, lbl_Vendedor is cleared.
                            If .RecordCount > 0 Then
                                Me.lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                            Else
                                Me.lbl_Vendedor.Text = ""
                            End If
                            .Close()
                        End With
                        Reg_Vendedor = Nothing
                    Else
                        ' Only the code box is cleared here; lbl_Vendedor keeps whatever text it
                        ' had.
                        Me.txt_Vendedor.Text = ""
                    End If
                    ' The client's note pops up as a modal box after the fields are filled, so the
                    ' user sees it with the defaults already in place.
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    End If
                End If 'Reg_Carteira.RecordCount > 0
                .Close()
            End With 'Reg_Carteira
            ' The label texts just set are passed to Get_Forma_Pagamento_Autorizada and then
            ' Get_Carteira_Autorizada together with the client code, and the returned text
            ' replaces each label. Payment runs before wallet.
            Reg_Carteira = Nothing 'Destrói o Objeto
            'Forma de Pagamento Autorizada:
            Me.lbl_FrPagto.Text = Funcoes.Get_Forma_Pagamento_Autorizada(Me.txt_FrPagto, Me.lbl_FrPagto.Text, txt_Cliente.Text)
            'Carteira Autorizada:
            Me.lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(Me.txt_Carteira, Me.lbl_Carteira.Text, txt_Cliente.Text)
        Catch ex As Exception
            ' Any failure, including in the validating handlers or message boxes, ends here;
            ' fields already filled keep their values.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Gerar Itens Ordem Sevriço
    Private Sub Gerar_Itens_Ordem_Servico()
        ' Both recordsets are created before the Try so the Catch block can still cancel and close
        ' them.
        Dim Reg_Requisicao As New ADODB.Recordset
        Dim Reg_Insert As New ADODB.Recordset
        Try
            ' A numeric service-order code is required; without it the routine ends silently.
            If Not IsNumeric(txt_Ordem_Servico.Text) Then
                Exit Sub
            End If

            'Validar Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A missing employee code is flagged on the ErrorProvider rather than stopping at
            ' once, so it is reported together with other pending errors.
            If Not IsNumeric(txt_Funcionario.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "Código do Funcionário é Obrigatório - Gerar OS.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider covers every control on the form, so an earlier unresolved
            ' error also blocks item generation. This exit comes before Loading_Inicia, so there
            ' is no loading state to close.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Display SQL Code on StatusBar
            frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Requisição / OS."
            Application.DoEvents()

            ' Loading_Fim is called on the success path below; on an error Trata_Erros ends the
            ' loading.
            Loading_Inicia(False)

            Dim SQL As String = ""
            Dim Codigo_Item As String = ""

            With Reg_Requisicao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With 'Reg_Requisicao

            ' Reg_Insert is opened with a dynamic cursor and pessimistic locking because rows are
            ' written back through AddNew and Update on it.
            With Reg_Insert
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With 'Reg_Insert

            With Reg_Insert
                If .State = 1 Then .Close()
                ' Finds service-order items already linked to this requisition, matched by the
                ' number in lbl_Cod.
                SQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_REQUISICAO = " & lbl_Cod.Text

                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                SQL = String.Empty

                ' With no linked rows the items are copied once. Otherwise every linked row is
                ' deleted and the copy is redone, so running this again replaces the links instead
                ' of adding to them.
                If .RecordCount <= 0 Then
                    'Verificar Itens Requisição
                    'Busca Código Último Item OS
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código Último Item OS."
                    Application.DoEvents()

                    ' Busca_MaxItem gives the starting item number for this service order. It is
                    ' raised by one per copied row, so a start of 5 with three requisition items
                    ' gives CD_ITEM 5, 6 and 7.
                    Codigo_Item = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Valor_Numerico_SQL(txt_Ordem_Servico.Text))

                    With Reg_Requisicao

                        'Display SQL Code on StatusBar
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Requisição."
                        Application.DoEvents()

                        If .State = 1 Then .Close()
                        SQL = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ")"

                        ' Loads every item of the requisition; with no items nothing is inserted,
                        ' but the success message below still appears.
                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Reg_Requisicao, SQL)

                        SQL = String.Empty

                        If .RecordCount > 0 Then
                            'Gravar Itens Ordem Serviço / Requisição
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens OS / Requisição."
                            Application.DoEvents()

                            ' Each requisition item becomes one service-order item carrying the
                            ' current user, the service order, the requisition, the employee as
                            ' technician and a note naming the requisition.
                            Do While Not .EOF
                                Reg_Insert.AddNew()
                                Reg_Insert.Fields("CD_USUARIO").Value = Codigo_Usuario
                                Reg_Insert.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                Reg_Insert.Fields("CD_ORDEM").Value = txt_Ordem_Servico.Text
                                Reg_Insert.Fields("CD_REQUISICAO").Value = lbl_Cod.Text
                                Reg_Insert.Fields("CD_ITEM").Value = Codigo_Item
                                Reg_Insert.Fields("CD_MATERIAL").Value = .Fields("CD_MATERIAL").Value
                                Reg_Insert.Fields("DS_MATERIAL").Value = .Fields("DS_MATERIAL").Value
                                Reg_Insert.Fields("DS_UNIDADE").Value = .Fields("DS_UNIDADE").Value
                                ' CDbl raises on a DBNull quantity or value, which sends the
                                ' routine to the Catch with the rows updated so far already
                                ' written.
                                Reg_Insert.Fields("NR_QUANTIDADE").Value = CDbl(.Fields("NR_QUANTIDADE").Value)
                                Reg_Insert.Fields("VL_UNITARIO").Value = CDbl(.Fields("VL_UNITARIO").Value)
                                Reg_Insert.Fields("VL_TOTAL").Value = CDbl(.Fields("VL_TOTAL").Value)
                                Reg_Insert.Fields("VL_DESCONTO").Value = CDbl(.Fields("VL_DESCONTO").Value)
                                Reg_Insert.Fields("PR_DESCONTO").Value = CDbl(.Fields("PR_DESCONTO").Value)
                                Reg_Insert.Fields("CD_TECNICO").Value = txt_Funcionario.Text
                                Reg_Insert.Fields("DS_OBS").Value = "PRODUTO REFERENTE REQUISICAO NR. " & lbl_Cod.Text
                                Reg_Insert.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                ' Update writes each row as soon as it is complete, so the rows
                                ' are not grouped into one unit of work.
                                Reg_Insert.Update()
                                Codigo_Item += 1
                                .MoveNext()
                            Loop
                        End If
                    End With 'Reg_Requisicao
                Else
                    ' Deletes go straight through the connection by CD_ID while this recordset is
                    ' walked only to read ids and item numbers for the status text.
                    Do While Not .EOF
                        'Display SQL Code on StatusBar
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Item " & .Fields("CD_ITEM").Value & " Ordem Serviço Vinculada."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ID = " & .Fields("CD_ID").Value)
                        .MoveNext()
                    Loop

                    'Display SQL Code on StatusBar
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Requisição / OS."
                    Application.DoEvents()

                    ' Reopening re-reads the table so the count below reflects the deletes just
                    ' made.
                    If .State = 1 Then .Close()
                    SQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_REQUISICAO = " & lbl_Cod.Text

                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    SQL = String.Empty

                    ' Normally zero after the deletes; if any linked row is still found, nothing
                    ' is inserted and the routine goes on to the success message.
                    If .RecordCount <= 0 Then
                        'Verificar Itens Requisição
                        'Busca Código Último Item OS
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Código Último Item OS."
                        Application.DoEvents()

                        ' The item number is taken again after the deletes, so the numbering
                        ' follows what is left in the service order.
                        Codigo_Item = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Valor_Numerico_SQL(txt_Ordem_Servico.Text))

                        'Display SQL Code on StatusBar
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Requisição."
                        Application.DoEvents()

                        With Reg_Requisicao

                            If .State = 1 Then .Close()
                            SQL = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ")"

                            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Reg_Requisicao, SQL)

                            SQL = String.Empty

                            If .RecordCount > 0 Then
                                'Gravar Itens Ordem Serviço / Requisição
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens OS / Requisição."
                                Application.DoEvents()

                                ' Same copy as the first branch, with the same per-row item
                                ' numbering and the same CDbl conversions.
                                Do While Not .EOF
                                    Reg_Insert.AddNew()
                                    Reg_Insert.Fields("CD_USUARIO").Value = Codigo_Usuario
                                    Reg_Insert.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                    Reg_Insert.Fields("CD_ORDEM").Value = txt_Ordem_Servico.Text
                                    Reg_Insert.Fields("CD_REQUISICAO").Value = lbl_Cod.Text
                                    Reg_Insert.Fields("CD_ITEM").Value = Codigo_Item
                                    Reg_Insert.Fields("CD_TECNICO").Value = txt_Funcionario.Text
                                    Reg_Insert.Fields("CD_MATERIAL").Value = .Fields("CD_MATERIAL").Value
                                    Reg_Insert.Fields("DS_MATERIAL").Value = .Fields("DS_MATERIAL").Value
                                    Reg_Insert.Fields("DS_UNIDADE").Value = .Fields("DS_UNIDADE").Value
                                    Reg_Insert.Fields("NR_QUANTIDADE").Value = CDbl(.Fields("NR_QUANTIDADE").Value)
                                    Reg_Insert.Fields("VL_UNITARIO").Value = CDbl(.Fields("VL_UNITARIO").Value)
                                    Reg_Insert.Fields("VL_TOTAL").Value = CDbl(.Fields("VL_TOTAL").Value)
                                    Reg_Insert.Fields("VL_DESCONTO").Value = CDbl(.Fields("VL_DESCONTO").Value)
                                    Reg_Insert.Fields("PR_DESCONTO").Value = CDbl(.Fields("PR_DESCONTO").Value)
                                    Reg_Insert.Fields("DS_OBS").Value = "PRODUTO REFERENTE REQUISICAO NR. " & lbl_Cod.Text
                                    Reg_Insert.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                    Reg_Insert.Update()
                                    Codigo_Item += 1
                                    .MoveNext()
                                Loop
                            End If
                        End With 'Reg_Requisicao
                    End If 'If .RecordCount <= 0 Then
                End If
            End With 'Reg_Insert

            ' Both recordsets are closed only if open (State 1) and then released before the user
            ' is told the items were linked.
            If Reg_Insert.State = 1 Then Reg_Insert.Close()
            Reg_Insert = Nothing
            If Reg_Requisicao.State = 1 Then Reg_Requisicao.Close()
            Reg_Requisicao = Nothing

            ' This message shows on every path that reaches here, even when no requisition item
            ' was copied.
            MsgBox("Itens da Requisição Foram Vinculados a Ordem Serviço Informada!", vbInformation, My.Application.Info.Title)
            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' A row added but not yet written is cancelled first; ADO refuses to close a
            ' recordset in the middle of an AddNew.
            If Reg_Insert IsNot Nothing AndAlso Reg_Insert.State = 1 AndAlso Not Reg_Insert.BOF AndAlso Not Reg_Insert.EOF Then Reg_Insert.CancelUpdate()
            ' After any pending AddNew is cancelled, both recordsets are handed to
            ' Fechar_Recordset before the error is reported.
            Fechar_Recordset(Reg_Insert)
            Fechar_Recordset(Reg_Requisicao)
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Aliquota_ICMS for the given product and then calls Formata_Campos. A non-numeric
    ''' product code leaves the rate unchanged and skips the formatting.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS(ByVal Cod_Produto As String)
        Try
            If Not IsNumeric(Cod_Produto) Then
                Exit Sub
            End If

            ' Set to 0 only when the client's NR_IE is exactly "ISENTO"; any other result,
            ' including an empty one, counts as 1.
            Dim u_Inscricao_Estadual As Long = 0

            'Busca Campo NR_IE da Entidade
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()

            If Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Valor_Numerico_SQL(txt_Cliente.Text), "", "") = "ISENTO" Then
                u_Inscricao_Estadual = 0
            Else
                u_Inscricao_Estadual = 1
            End If

            ' With a numeric Cod_CME, the CME's flag for contributors or for non-contributors is
            ' read, based on the NR_IE result. A false flag fixes the rate at 0, formats the
            ' fields and ends the routine.
            If IsNumeric(Me.Cod_CME) Then
                Dim u_Flag As Boolean = False

                'Busca Campo X_ICMS_CONTRIBUINTE da CME
                If u_Inscricao_Estadual = 1 Then
                    u_Flag = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Valor_Numerico_SQL(Me.Cod_CME), "", "")
                Else
                    u_Flag = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Valor_Numerico_SQL(Me.Cod_CME), "", "")
                End If

                If Not u_Flag Then ' Isento
                    Me.Aliquota_ICMS = 0

                    Call Formata_Campos()

                    Exit Sub
                End If
            End If

            ' When Verifica_UF_Filial_Entidade is true for the branch and client, the material's
            ' own in-state rate is read first. A non-numeric result is turned into 0.
            If Verifica_UF_Filial_Entidade(ed_Filial.Text, txt_Cliente.Text) Then
                'Dentro UF Material
                'Busca Campo AL_ICMS_DENTRO_UF do Material
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()

                Me.Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Valor_Numerico_SQL(Cod_Produto), "", "")

                If Not IsNumeric(Me.Aliquota_ICMS) Then
                    Me.Aliquota_ICMS = 0
                End If

                ' A rate of zero or less falls back to the view
                ' SEL_PESQUISA_UF_CLIENTE_REQUISICOES for this requisition. The state check runs
                ' again here and picks which of its columns is read.
                If Me.Aliquota_ICMS <= 0 Then
                    If Verifica_UF_Filial_Entidade(ed_Filial.Text, txt_Cliente.Text) Then
                        'Busca Campo AL_ICMS_DENTRO da VIEW SEL_PESQUISA_UF_CLIENTE_REQUISICOES
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        Me.Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_REQUISICOES", "CD_REQUISICAO = " & lbl_Cod.Text, "", "")
                    Else
                        'Fora UF
                        'Busca Campo AL_ICMS_FORA da VIEW SEL_PESQUISA_UF_CLIENTE_REQUISICOES
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        ' In the out-of-state case, clients with a state registration get
                        ' AL_ICMS_FORA and clients marked "ISENTO" get AL_ICMS_DENTRO.
                        If u_Inscricao_Estadual = 1 Then
                            Me.Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_REQUISICOES", "CD_REQUISICAO = " & lbl_Cod.Text, "", "")
                        Else
                            Me.Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_REQUISICOES", "CD_REQUISICAO = " & lbl_Cod.Text, "", "")
                        End If
                    End If
                End If

            Else
                ' When branch and client are not in the same state, the material's rate is never
                ' read. A rate already above zero from an earlier call is kept as it is; otherwise
                ' the requisition view is used in the same way as above.
                If Me.Aliquota_ICMS <= 0 Then
                    If Verifica_UF_Filial_Entidade(ed_Filial.Text, txt_Cliente.Text) Then
                        'Busca Campo AL_ICMS_DENTRO da VIEW SEL_PESQUISA_UF_CLIENTE_REQUISICOES
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        Me.Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_REQUISICOES", "CD_REQUISICAO = " & lbl_Cod.Text, "", "")
                    Else
                        'Fora UF
                        'Busca Campo AL_ICMS_FORA da VIEW SEL_PESQUISA_UF_CLIENTE_REQUISICOES
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        ' Example: a client in another state whose NR_IE is "ISENTO" has
                        ' u_Inscricao_Estadual 0, so AL_ICMS_DENTRO is read instead of
                        ' AL_ICMS_FORA.
                        If u_Inscricao_Estadual = 1 Then
                            Me.Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_REQUISICOES", "CD_REQUISICAO = " & lbl_Cod.Text, "", "")
                        Else
                            Me.Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_REQUISICOES", "CD_REQUISICAO = " & lbl_Cod.Text, "", "")
                        End If
                    End If
                End If
            End If
            ' Runs once the rate is settled on every path that does not leave early, so the fields
            ' show the new Aliquota_ICMS.
            Call Formata_Campos()
            'Display SQL Code on StatusBar
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' A lookup that fails or gives a value Aliquota_ICMS cannot hold ends here, skipping
            ' Formata_Campos and leaving the status text unchanged.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


End Class
