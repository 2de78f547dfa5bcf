' Drives the service-item screen of an order: which fields and buttons are usable, where the unit
' price and tax rates come from, and the report, edit and cancel actions. Controla_Botoes is the
' central switch. Alterar calls it with 3, Cancelar with 1, and it calls
' Bloqueia_Aliquota_Impostos and HabilitarValorUnitario. Get_Tabela_Preco and
' Get_Aliquota_Impostos fill values from the database through the ADODB connection CnBanco. They
' read header data from the parent form frm_Pedidos, so that form must already hold the customer,
' payment method, portfolio and currency. State is shared through TbPermissoes, X_Altera_CME and
' the snapshot arrays Vetor_Dados_Atual and Vetor_Dados_Anterior.
Imports System.Data.SqlClient
Imports ADODB
Imports Microsoft.Win32
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Bibliotecas
Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets field and button state from Comando, gated by the X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' flags of TbPermissoes. A Comando value that no Case handles still refreshes the unit-price
    ''' field through HabilitarValorUnitario, and changes nothing else beyond the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            '*** Comando:
            '*** 1 - Novo Registro
            '*** 2 - Cancelar
            '*** 3 - Alterar Registro
            '*** 4 - Depois de digitar todos os dados

            st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint before the permission checks and database calls that
            ' follow.
            System.Windows.Forms.Application.DoEvents()

            Me.Tag = ""

            ' With all three permissions off, the form is locked whatever Comando is.
            ' HabilitarValorUnitario is not reached on this path, so txt_VlUnitario keeps whatever
            ' Habilita_Campo left it with.
            If Me.TbPermissoes.Fields("X_INCLUIR").Value = False And Me.TbPermissoes.Fields("X_EXCLUIR").Value = False And Me.TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Mode 2 of Habilita_Campo is the one used everywhere editing is not allowed, and
                ' mode 1 where it is.
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo Registro
                        If Me.TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                            ' The salesperson is taken from the order header only when the header
                            ' has one; otherwise the item keeps its current value.
                            If frm_Pedidos.txt_Vendedor.Text <> String.Empty Then
                                Me.txt_Vendedor.Text = frm_Pedidos.txt_Vendedor.Text
                                Me.lbl_Vendedor.Text = frm_Pedidos.lbl_Vendedor.Text
                            End If
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If
                        ' New String(0) {} is a one-element array. Its Length of 1 makes the
                        ' Length > 1 test in Case 4 skip the change log, so the first save of a
                        ' new item writes no before/after comparison.
                        Me.Vetor_Dados_Atual = New String(0) {}
                        Me.Vetor_Dados_Anterior = New String(0) {}
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        Me.lbl_Tabela_Preco.Text = ""
                        Me.lbl_Tabela_Preco_Nome.Text = ""
                        Me.ed_VlTotal_Liquido_Item.Text = 0
                        If Me.txt_Servico.Enabled Then Me.txt_Servico.Focus()

                        ' The foreign-currency unit price is editable only when the order header's
                        ' currency box holds a number. Blank or text there disables it and hides
                        ' both currency columns of the grid.
                        If IsNumeric(frm_Pedidos.txt_Moeda.Text) Then
                            Me.txt_VlUnitario_Moeda.Enabled = True
                            Me.lab_VlUnitario_Moeda.Enabled = True
                        Else
                            Me.txt_VlUnitario_Moeda.Enabled = False
                            Me.lab_VlUnitario_Moeda.Enabled = False
                        End If

                        If Me.txt_VlUnitario_Moeda.Enabled = False Then
                            Me.dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                            Me.dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                        Else
                            Me.dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                            Me.dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                        End If

                        ' X_Altera_CME switches the link, text box and button for CME together;
                        ' the same block repeats in Case 3 and in Get_Aliquota_Impostos.
                        If X_Altera_CME = True Then
                            Me.lkb_CME.Enabled = True
                        Else
                            Me.lkb_CME.Enabled = False
                        End If
                        If X_Altera_CME = True Then
                            Me.txt_CME.Enabled = True
                        Else
                            Me.txt_CME.Enabled = False
                        End If
                        If X_Altera_CME = True Then
                            Me.btn_CME.Enabled = True
                        Else
                            Me.btn_CME.Enabled = False
                        End If

                        ' Formatting runs before the salesperson and header data are loaded, so
                        ' the values they write are not reformatted here.
                        Call Formata_Campos()
                        Call Get_Vendedor_Cliente()
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                        Me.txt_Motivo_VlUnitario.Visible = False
                        Me.lab_Motivo_VlUnitario.Visible = False

                        ' Uses the salesperson just copied from the header, so the balance tooltip
                        ' matches the value now on screen.
                        ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

                    Case 3 'Alterar Registro
                        ' Without X_ALTERAR, Case 3 changes no button or field, and only the
                        ' unit-price refresh after the Select applies.
                        If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True

                            ' A disabled Editar button marks edit mode: Alterar exits when it is
                            ' disabled, and Relatorio offers to save only in that state.
                            Me.btn_Editar.Enabled = False
                            If Me.TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True

                            If IsNumeric(frm_Pedidos.txt_Moeda.Text) Then
                                Me.txt_VlUnitario_Moeda.Enabled = True
                                Me.lab_VlUnitario_Moeda.Enabled = True
                            Else
                                Me.txt_VlUnitario_Moeda.Enabled = False
                                Me.lab_VlUnitario_Moeda.Enabled = False
                            End If

                            If Me.txt_VlUnitario_Moeda.Enabled = False Then
                                Me.dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                                Me.dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                            Else
                                Me.dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                                Me.dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                            End If

                            ' Tax-rate boxes are re-gated by the item's CME flags right after
                            ' Habilita_Campo enabled every field. Case 1 does not do this, so a
                            ' new item starts with all rate boxes enabled.
                            Bloqueia_Aliquota_Impostos()

                            If X_Altera_CME = True Then
                                Me.lkb_CME.Enabled = True
                            Else
                                Me.lkb_CME.Enabled = False
                            End If
                            If X_Altera_CME = True Then
                                Me.txt_CME.Enabled = True
                            Else
                                Me.txt_CME.Enabled = False
                            End If
                            If X_Altera_CME = True Then
                                Me.btn_CME.Enabled = True
                            Else
                                Me.btn_CME.Enabled = False
                            End If

                        End If

                    ' Runs after a save. Fields are locked again and Novo and Editar come back
                    ' only if the user holds the matching permission.
                    Case 4
                        Call Habilita_Campo(2, Me)

                        If Me.TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        Me.btn_Salvar.Enabled = False
                        If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If
                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the screen and logs differences against the previous
                        ' one only when that one is a real snapshot (Length > 1). The assignment
                        ' then makes the current array the baseline for the next save. Both
                        ' variables then refer to the same array object.
                        Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Me.Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_SERVICOS", Me.lbl_ID.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                        Me.Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

                ' Runs after every Comando in the permitted branch, so the per-user price flag
                ' overrides what Habilita_Campo set for txt_VlUnitario.
                HabilitarValorUnitario()
            End If

            st_Status.Text = "Pronto."

        Catch excecao As Exception
            ' On error the status text stays at its last "Aguarde..." message, because the
            ' "Pronto." line is skipped.
            Call Trata_Erros($"{excecao.Message}{ControlChars.CrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The flag is read from the database on each call, so a permission change takes effect the
    ''' next time the buttons are configured.
    ''' </summary>
    Private Sub HabilitarValorUnitario()
        If ObterPermissaoValorUnitarioUsuario() Then
            txt_VlUnitario.Enabled = True
            Return
        End If
        txt_VlUnitario.Enabled = False
    End Sub

    Private Function ObterPermissaoValorUnitarioUsuario() As Boolean
        ' Returns the X_ALTERA_VALOR_PEDIDOS flag of the logged-in user (Codigo_Usuario) from
        ' TBL_USUARIOS as a Boolean.
        Return retornarValorConsulta(Of Boolean)($"SELECT X_ALTERA_VALOR_PEDIDOS FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}", False, False)
    End Function

    ''' <summary>
    ''' Fills txt_VlUnitario from the customer's price table. The lookup reads the customer's own
    ''' table and currency and falls back to the branch/company link table when the customer has
    ''' none. It then tries a price row for the order's payment method or portfolio in that
    ''' currency, and finally a generic row where both are NULL.
    ''' </summary>
    Private Sub Get_Tabela_Preco()

        Dim tbPesquisa As Recordset = Nothing
        Try
            ' Only the service code is checked here. The customer, payment-method and portfolio
            ' boxes of frm_Pedidos pass through CLng, so non-numeric text there raises and ends in
            ' the Catch.
            If IsNumeric(txt_Servico.Text) = False Then Exit Sub

            Me.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            System.Windows.Forms.Application.DoEvents()

            tbPesquisa = New Recordset
            Dim Sql As String = ""
            Dim tempwhere As String = String.Empty

            With tbPesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_TABELA_PRECO, CD_MOEDA " & _
                      "FROM DBO.TBL_ENTIDADES " & _
                      "WHERE CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbPesquisa, Sql)

                Sql = String.Empty

                ' The second RecordCount test below reads whichever query is now open: the
                ' customer row if it had a numeric table, otherwise the fallback lookup.
                If .RecordCount > 0 Then

                    ' The currency filter is kept only for the payment-specific price query; the
                    ' generic fallback query does not use it.
                    If Not IsDBNull(.Fields("CD_MOEDA").Value) Then
                        tempwhere = " AND (CD_MOEDA = " & .Fields("CD_MOEDA").Value & ") "
                    End If

                    ' The same Recordset object is closed and reopened for each query, so every
                    ' later Fields read refers to the latest query.
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) = False Then
                        .Close()

                        Sql = "SELECT CD_TABELA_PRECO " & _
                              "FROM DBO.SEL_ENTIDADES_TABELA_PRECOS " & _
                              "WHERE CD_FILIAL = " & CStr(Codigo_Filial) & " AND CD_EMPRESA = " & CStr(Codigo_Empresa) & " AND CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text)
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbPesquisa, Sql)

                        Sql = String.Empty
                    End If

                End If

                ' With no customer row and no fallback row, RecordCount is 0 and the price and
                ' table label are left unchanged.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) = True Then

                        Dim Codigo_Tabela As Long
                        Codigo_Tabela = .Fields("CD_TABELA_PRECO").Value
                        lbl_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value

                        Me.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        System.Windows.Forms.Application.DoEvents()

                        .Close()

                        Sql = "SELECT CD_MOEDA, VL_UNITARIO, PR_COMISSAO, PR_DESCONTO " & _
                              "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                              "WHERE CD_TABELA_PRECO = " & Codigo_Tabela & " AND CD_MATERIAL = " & CLng(txt_Servico.Text) & " AND " & _
                              "(CD_FORMA_PAGAMENTO = " & CLng(frm_Pedidos.txt_FrPagto.Text) & " OR CD_CARTEIRA = " & CLng(frm_Pedidos.txt_Carteira.Text) & ")" & tempwhere
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbPesquisa, Sql)

                        Sql = String.Empty

                        If .RecordCount > 0 Then

                            ' Only a positive price overwrites the box. A zero price keeps what
                            ' the user or an earlier lookup entered.
                            If .Fields("VL_UNITARIO").Value > 0 Then
                                txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                            End If
                        Else
                            ' No row matched the payment method or portfolio, so the generic row
                            ' for the table and service is tried.
                            Me.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                            System.Windows.Forms.Application.DoEvents()

                            .Close()

                            Sql = "SELECT CD_MOEDA, VL_UNITARIO, PR_COMISSAO, PR_DESCONTO " & _
                                  "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                  "WHERE CD_TABELA_PRECO = " & Codigo_Tabela & " AND CD_MATERIAL = " & CLng(txt_Servico.Text) & " AND " & _
                                  "CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbPesquisa, Sql)

                            Sql = String.Empty

                            If .RecordCount > 0 Then

                                ' For example, a generic row with VL_UNITARIO 50 and a numeric
                                ' CD_MOEDA sets 50 and then hands it to the quote routine with the
                                ' order's issue date. A price found by payment method is never
                                ' passed through this conversion.
                                If .Fields("VL_UNITARIO").Value > 0 Then

                                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value

                                    If IsNumeric(.Fields("CD_MOEDA").Value) = True Then
                                        Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, frm_Pedidos.txt_DtEmissao.Text, txt_VlUnitario.Text)
                                    End If

                                End If
                            End If
                        End If
                    End If              'IsNumeric(tbPesquisa.Fields("CD_TABELA_PRECO").Value) = True Then
                End If                  'tbPesquisa.RecordCount > 0 Then

                ' Closes the last query opened. The earlier queries were closed before each
                ' reopen.
                .Close()
            End With                    'With tbPesquisa

            tbPesquisa = Nothing

            Me.st_Status.Text = "Pronto."

        Catch excecao As Exception
            Call Trata_Erros($"{excecao.Message}{ControlChars.CrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
            ' Closes only if a query was left open when the error occurred, so a failure before
            ' the first open does not raise again.
            If tbPesquisa IsNot Nothing AndAlso tbPesquisa.State = ADODB.ObjectStateEnum.adStateOpen Then tbPesquisa.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Enables each of the INSS, IRRF and CSLL rate boxes and its label according to that flag of
    ''' the CME row in txt_CME. A missing row disables all three, and a non-numeric CME leaves them
    ''' unchanged.
    ''' </summary>
    Private Sub Bloqueia_Aliquota_Impostos()

        Try
            If IsNumeric(txt_CME.Text) = False Then Exit Sub

            Dim Imposto_INSS As Boolean = False
            Dim Imposto_CSLL As Boolean = False
            Dim Imposto_IRRF As Boolean = False

            Me.st_Status.Text = "Aguarde... Pesquisando se Calculo Natureza Estoque."
            System.Windows.Forms.Application.DoEvents()
            Dim tbPesquisa As New Recordset
            Dim strsql As String
            With tbPesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                strsql = "SELECT X_INSS, X_CSLL, X_IRRF " & _
                         "FROM DBO.TBL_CME " & _
                         "WHERE CD_CME = " & txt_CME.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbPesquisa, strsql)
                strsql = String.Empty

                If .RecordCount > 0 Then
                    ' The flags are assigned straight to Boolean variables, so a NULL flag raises
                    ' a conversion error and ends in the Catch before any box changes.
                    Imposto_INSS = .Fields("X_INSS").Value
                    Imposto_CSLL = .Fields("X_CSLL").Value
                    Imposto_IRRF = .Fields("X_IRRF").Value
                Else
                    Imposto_INSS = False
                    Imposto_CSLL = False
                    Imposto_IRRF = False
                End If

                .Close()
            End With
            tbPesquisa = Nothing

            If Imposto_INSS = False Then
                Me.txt_AliquotaINSS.Enabled = False
                Me.lab_AliquotaINSS.Enabled = False
            Else
                Me.txt_AliquotaINSS.Enabled = True
                Me.lab_AliquotaINSS.Enabled = True
            End If

            If Imposto_IRRF = False Then
                Me.txt_AliquotaIRRF.Enabled = False
                Me.lab_AliquotaIRRF.Enabled = False
            Else
                Me.txt_AliquotaIRRF.Enabled = True
                Me.lab_AliquotaIRRF.Enabled = True
            End If

            If Imposto_CSLL = False Then
                Me.txt_AliquotaCSLL.Enabled = False
                Me.lab_AliquotaCSLL.Enabled = False
            Else
                Me.txt_AliquotaCSLL.Enabled = True
                Me.lab_AliquotaCSLL.Enabled = True
            End If

            ' Reformats the screen after the enable states change.
            Call Formata_Campos()

            Me.st_Status.Text = "Pronto."

        Catch excecao As Exception
            Call Trata_Erros($"{excecao.Message}{ControlChars.CrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the tax-rate boxes for the current service and CME. It first sets which boxes are
    ''' usable, then reads the same CME flags again to choose between 0, the company default from
    ''' TBL_IMPOSTOS and a per-service override. ISS is handled last.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos()

        Try

            If IsNumeric(txt_CME.Text) = False Then Exit Sub

            ' Gives the enable/disable state before any value is written; its result does not pass
            ' back, so the flags are queried again below.
            Call Bloqueia_Aliquota_Impostos()

            Dim Imposto_INSS As Boolean = False
            Dim Imposto_CSLL As Boolean = False
            Dim Imposto_IRRF As Boolean = False

            Me.st_Status.Text = "Aguarde... Pesquisando se Calculo Natureza Estoque."
            System.Windows.Forms.Application.DoEvents()

            ' ********************* Buscar os impostos *************************** '
            Dim tbPesquisa As New Recordset
            Dim strsql As String

            With tbPesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                strsql = "SELECT X_INSS, X_CSLL, X_IRRF " & _
                         "FROM DBO.TBL_CME " & _
                         "WHERE CD_CME = " & txt_CME.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbPesquisa, strsql)
                strsql = String.Empty

                If .RecordCount > 0 Then
                    Imposto_INSS = .Fields("X_INSS").Value
                    Imposto_CSLL = .Fields("X_CSLL").Value
                    Imposto_IRRF = .Fields("X_IRRF").Value
                Else
                    Imposto_INSS = False
                    Imposto_CSLL = False
                    Imposto_IRRF = False
                End If

                .Close()
            End With

            tbPesquisa = Nothing

            Me.st_Status.Text = "Aguarde... Pesquisando Aliquotas dos Impostos."
            System.Windows.Forms.Application.DoEvents()
            ' ********************** Buscar aliquota de Impostos **************************** '
            Dim tbPesquisa2 As New Recordset
            With tbPesquisa2
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                strsql = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbPesquisa2, strsql)
                strsql = String.Empty

                If .RecordCount > 0 Then

                    ' The service configuration is loaded once and shared by the INSS and IRRF
                    ' overrides; CSLL has no override.
                    Dim dsMods As New System.Data.DataSet
                    dsMods = Funcoes.Get_Configuracoes_Materiais_Servicos(txt_Servico.Text)

                    ' Example: X_INSS on, company PR_INSS_SERVICO 11 and service PR_INSS 3.5 give
                    ' 3.5. A service PR_INSS of 0 or an empty value keeps 11, and X_INSS off gives
                    ' 0.
                    If Imposto_INSS = False Then
                        Me.txt_AliquotaINSS.Text = 0
                    Else
                        Me.txt_AliquotaINSS.Text = .Fields("PR_INSS_SERVICO").Value

                        If dsMods.Tables.Count > 0 Then
                            If dsMods.Tables(0).Rows.Count > 0 Then
                                ' An empty PR_INSS or PR_IRRF value becomes "" through ToString
                                ' and keeps the company rate.
                                If IsNumeric(dsMods.Tables(0).Rows(0).Item("PR_INSS").ToString) AndAlso CDbl(dsMods.Tables(0).Rows(0).Item("PR_INSS").ToString) > 0 Then
                                    Me.txt_AliquotaINSS.Text = dsMods.Tables(0).Rows(0).Item("PR_INSS").ToString
                                End If
                            End If
                        End If
                    End If

                    If Imposto_IRRF = False Then
                        Me.txt_AliquotaIRRF.Text = 0
                    Else
                        Me.txt_AliquotaIRRF.Text = .Fields("PR_IRRF_SERVICO").Value

                        If dsMods.Tables.Count > 0 Then
                            If dsMods.Tables(0).Rows.Count > 0 Then
                                If IsNumeric(dsMods.Tables(0).Rows(0).Item("PR_IRRF").ToString) AndAlso CDbl(dsMods.Tables(0).Rows(0).Item("PR_IRRF").ToString) > 0 Then
                                    Me.txt_AliquotaIRRF.Text = dsMods.Tables(0).Rows(0).Item("PR_IRRF").ToString
                                End If
                            End If
                        End If

                    End If

                    If Imposto_CSLL = False Then
                        Me.txt_AliquotaCSLL.Text = 0
                    Else
                        Me.txt_AliquotaCSLL.Text = .Fields("PR_CSSL_SERVICO").Value
                    End If

                Else
                    ' With no TBL_IMPOSTOS row for the company, all three rates become 0 whatever
                    ' the CME flags say.
                    Me.txt_AliquotaINSS.Text = 0
                    Me.txt_AliquotaIRRF.Text = 0
                    Me.txt_AliquotaCSLL.Text = 0
                End If

                .Close()
            End With
            tbPesquisa2 = Nothing

            ' Writes an ISS rate from service, customer and an empty string argument. The
            ' ImpostoDoPedido result below then overwrites the same box.
            Procedures.Get_Aliquota_ISS(Me.txt_AliquotaISS, txt_Servico.Text, frm_Pedidos.txt_Cliente.Text, "")

            Me.st_Status.Text = "Aguarde... Pesquisando Aliquotas dos Impostos."
            System.Windows.Forms.Application.DoEvents()

            If X_Altera_CME = True Then
                Me.lkb_CME.Enabled = True
            Else
                Me.lkb_CME.Enabled = False
            End If
            If X_Altera_CME = True Then
                Me.txt_CME.Enabled = True
            Else
                Me.txt_CME.Enabled = False
            End If
            If X_Altera_CME = True Then
                Me.btn_CME.Enabled = True
            Else
                Me.btn_CME.Enabled = False
            End If


            ' ImpostoDoPedido is keyed by company, branch, order number and service code.
            ' Convert.ToInt32 raises on a non-numeric order or service box, and in that case the
            ' ISS box keeps the value from Get_Aliquota_ISS.
            ImpostoDoPedido.Empresa = Codigo_Empresa
            ImpostoDoPedido.Filial = Codigo_Filial
            ImpostoDoPedido.Pedido = Convert.ToInt32(Me.ed_Pedido.Text)
            ImpostoDoPedido.Item = Convert.ToInt32(Me.txt_Servico.Text)
            ImpostoDoPedido.ISS = ImpostoDoPedido.ObterValorISS()
            Me.txt_AliquotaISS.Text = ImpostoDoPedido.ISS

            Call Formata_Campos()

            Me.st_Status.Text = "Pronto."

        Catch excecao As Exception
            Call Trata_Erros($"{excecao.Message}{ControlChars.CrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the item is saved before printing. An item with no ID is saved first, and the
    ''' report is dropped if it still has none. A saved item in edit mode (Editar disabled) with
    ''' alter permission asks whether to save.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)


                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            Else
                If Me.TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso (btn_Editar.Enabled = False) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' Opens the print settings window before the report filter is set.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter selects by order number, not by item, so the report covers the whole
            ' order.
            ds_Formula_Relatorio = "{SEL_PEDIDOS.CD_PEDIDO} = " & Me.ed_Pedido.Text

            Call Centra_Relatorio("rel_Pedido.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos", New Opcoes_Relatorio(True, True), "", 0)

        Catch excecao As Exception
            Call Trata_Erros($"{excecao.Message}{ControlChars.CrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only after three checks: the order is not finalized, Editar is enabled (not
    ''' already editing), and Verifica_Dias_Alterar_Dados accepts the registration date in
    ''' ed_DtCadastro.
    ''' </summary>
    Private Sub Alterar()

        Try

            If X_Finalizacao = True Then
                MsgBox("Atenção! Pedido já Finalizado! Impossível Fazer Alterações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Me.btn_Editar.Enabled = False Then Exit Sub

            If Verifica_Dias_Alterar_Dados(Me, Me.ed_DtCadastro.Text) = False Then Exit Sub

            Call Controla_Botoes(3)
            If Me.txt_Servico.Enabled Then Me.txt_Servico.Focus()
            st_Status.Text = "Pronto."

        Catch excecao As Exception
            Call Trata_Erros($"{excecao.Message}{ControlChars.CrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A saved item is reloaded from the database through Localizar, using the item number as the
    ''' search key, which discards unsaved edits. An unsaved item runs Type_Cast on the form and is
    ''' set up again as a new entry with Controla_Botoes(1).
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(Me.lbl_ID.Text) Then
                Codigo_Pesquisado = Me.ed_Item.Text

                Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch excecao As Exception
            Call Trata_Erros($"{excecao.Message}{ControlChars.CrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

End Class
