' Handles the purchase-entry screen: clearing it for a new record, reading totals back from
' TBL_COMPRAS_NOTAFISCAL_ENTRADA, checking for duplicates and linked orders, and writing the
' cash-book debit of a cash purchase. Most routines follow one pattern: status-bar message,
' DoEvents, the work, then "Pronto.", with errors sent to Trata_Erros. Gera_Caixa is the one with
' lasting effects. It inserts cash-book rows, can reduce the value by withheld taxes and runs the
' accounting procedure per row, driven by the form fields X_Descontar_Retidos and X_Contabilizar.
' VerificarGerarRetidos depends on X_Gerar_CP_Imposto_Retido in the same way.
Imports ADODB

Partial Public Class frm_NotaFiscal_Entrada

    ''' <summary>
    ''' Clears the screen for a new entry. Command 0 comes from the New key or button: it is ignored
    ''' while New is disabled and offers to save a record still being edited. Command 2 follows a
    ''' deletion or cancellation and also closes the open entry.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Only command 0 checks the New button and offers to save. Other commands go straight
            ' to clearing.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled Edit button is taken as a record in edit mode, so Gravar(0) is
                ' offered before its fields are cleared.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' Closing only when the recordset is open avoids an error from closing one already
            ' closed.
            If Comando = 2 Then
                If TbNFEntrada.State = ObjectStateEnum.adStateOpen Then TbNFEntrada.Close()
            End If

            ' Type_Cast resets the controls before Formata_Campos formats them. Controla_Botoes(1)
            ' then sets the buttons for a new record.
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' True while the entry has no value yet (no items), so the header charges, which are
    ''' apportioned over the items, cannot be typed before the items exist.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            ' An empty or non-numeric total makes CDbl throw. The error is reported, and the
            ' function returns False, its default value.
            Return CDbl(ed_VlTotalNF.Text) <= 0
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>Shows the entry's tax and value totals as the database holds them.</summary>
    Private Sub Carrega_Totais_NF()
        Try
            ' Without a saved entry code there is nothing to read.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            ' ISNULL turns each missing total into 0, so the text boxes below never receive a
            ' null.
            Dim Totais As Recordset = Executar_Consulta("SELECT ISNULL(NR_ITENS,0) AS NR_ITENS, " &
                                                        "ISNULL(VL_BASE_ICMS,0) AS VL_BASE_ICMS, " &
                                                        "ISNULL(VL_BASE_ICMS_SUBST,0) AS VL_BASE_ICMS_SUBST, " &
                                                        "ISNULL(VL_ICMS,0) AS VL_ICMS, " &
                                                        "ISNULL(VL_ICMS_SUBST,0) AS VL_ICMS_SUBST, " &
                                                        "ISNULL(VL_IPI,0) AS VL_IPI, " &
                                                        "ISNULL(VL_FUNRURAL,0) AS VL_FUNRURAL, " &
                                                        "ISNULL(VL_MATERIAIS,0) AS VL_MATERIAIS, " &
                                                        "ISNULL(VL_TOTAL,0) AS VL_TOTAL " &
                                                        "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ?", CLng(lbl_Cod.Text))

            ' When no row exists, the boxes keep their previous values.
            If Not Totais.EOF Then
                ed_VlBase_ICMS.Text = Totais.Fields("VL_BASE_ICMS").Value
                ed_VlICMS.Text = Totais.Fields("VL_ICMS").Value
                ed_VlBase_ICMS_Subst.Text = Totais.Fields("VL_BASE_ICMS_SUBST").Value
                ed_VlICMS_Subst.Text = Totais.Fields("VL_ICMS_SUBST").Value
                ed_VlIPI.Text = Totais.Fields("VL_IPI").Value
                ed_VlFunrural.Text = Totais.Fields("VL_FUNRURAL").Value
                ed_VlProdutos.Text = Totais.Fields("VL_MATERIAIS").Value
                ed_VlTotalNF.Text = Totais.Fields("VL_TOTAL").Value
                ed_NrItens.Text = Totais.Fields("NR_ITENS").Value
            End If
            Totais.Close()

            ' Formatting runs after the raw database values are placed.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Warns when another entry of the same supplier already holds this document number, species
    ''' and series, and offers to open it.
    ''' </summary>
    Private Sub Verif_Duplicidade()
        Try
            If Not IsNumeric(txt_Fornecedor.Text) Then Exit Sub
            ' A blank document number ends the check, except for species NFSE, which is checked
            ' even without a number.
            If Trim(txt_Documento.Text) = "" AndAlso txt_Especie.Text <> "NFSE" Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade."
            Application.DoEvents()

            ' The current entry is excluded by its code, or by 0 when unsaved, so an entry never
            ' matches itself. A null series compares as empty text.
            Dim Duplicado As Recordset = Executar_Consulta("SELECT CD_ENTRADA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA " &
                                                           "WHERE CD_FORNECEDOR = ? AND NR_DOCUMENTO = ? AND DS_ESPECIE = ? AND ISNULL(DS_SERIE, '') = ? " &
                                                           "AND CD_ENTRADA <> ?",
                                                           CLng(txt_Fornecedor.Text), Trim(txt_Documento.Text), Trim(txt_Especie.Text), Trim(txt_Serie.Text),
                                                           If(IsNumeric(lbl_Cod.Text), CLng(lbl_Cod.Text), 0L))

            If Not Duplicado.EOF Then
                Dim Codigo_Duplicado As Long = Duplicado.Fields("CD_ENTRADA").Value
                Duplicado.Close()
                ' No is the default button. Yes loads the duplicate into this screen through
                ' Localizar, replacing what was shown.
                If MsgBox("REGISTRO DUPLICADO!" & vbCr & "Deseja Visualizar o Lançamento?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Codigo_Pesquisado = Codigo_Duplicado
                    Localizar()
                End If
            Else
                Duplicado.Close()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the button that lists the purchase orders imported into this entry when there are
    ''' any. While editing, the supplier of an entry with linked orders stays as the orders have it.
    ''' </summary>
    Private Sub VerificarOrdensCompraVinculadas(ByVal Edicao As Boolean)
        Try
            Dim Vinculadas As Boolean = False
            If IsNumeric(txt_Codigo.Text) Then
                ' Only whether any linked order exists matters here.
                Vinculadas = _comprasServico.ObterOrdensCompraVinculadasImportacao(CInt(txt_Codigo.Text)).Any()
            End If

            btnExibirOrdensCompra.Visible = Vinculadas
            ' The supplier is only ever disabled here. Entries without orders leave the field's
            ' state as it was.
            If Edicao AndAlso Vinculadas Then txt_Fornecedor.Enabled = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the cash-book debit of a cash purchase entry: one entry for the whole note, or one
    ''' per item when items carry their own accounting account (each with its own account and
    ''' history, else the branch's). Withheld taxes are deducted from the single entry when the
    ''' purchase configuration and the payment form both say so. An entry already in the cash book
    ''' is not written again. False when the branch's cash configuration is missing or on an error.
    ''' </summary>
    Public Function Gera_Caixa(ByVal Cod_Entrada As String, ByVal Cd_Forma_Pagamento As String) As Boolean
        Try
            Dim Codigo_Entrada As Long = CLng(Cod_Entrada)

            ' An entry already in the cash book returns True without writing, so repeated calls
            ' write it only once.
            If Busca_Count("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "CD_ENTRADA_COMPRA = " & Codigo_Entrada) > 0 Then Return True

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Lançamento no Caixa."
            Application.DoEvents()

            Dim Configuracao As Recordset = Executar_Consulta("SELECT CD_CONTA_CORRENTE, CD_HISTORICO, CD_CONTA_ENTRADA, CD_FILIAL FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ?", Codigo_Entrada)
            ' With no configuration row, the result is False with no message, unlike the
            ' missing-field cases below.
            If Configuracao.EOF Then
                Configuracao.Close()
                Return False
            End If

            Dim Mensagem As String = ""
            ' Only the first missing field is reported, checked in this order: cash account,
            ' history, cash-purchase account.
            If IsDBNull(Configuracao.Fields("CD_CONTA_CORRENTE").Value) Then
                Mensagem = "Código da Conta Caixa não Configurado."
            ElseIf IsDBNull(Configuracao.Fields("CD_HISTORICO").Value) Then
                Mensagem = "Código do Histórico Contábil de Pagamentos não Configurado."
            ElseIf IsDBNull(Configuracao.Fields("CD_CONTA_ENTRADA").Value) Then
                Mensagem = "Código da Conta Contábil de Pagamento à Vista não Configurado."
            End If
            If Mensagem <> "" Then
                Configuracao.Close()
                MsgBox(Mensagem & vbNewLine & "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Return False
            End If

            Dim Conta_Caixa As Long = CLng(Configuracao.Fields("CD_CONTA_CORRENTE").Value)
            Dim Historico As Long = CLng(Configuracao.Fields("CD_HISTORICO").Value)
            Dim Conta_Avista As Long = CLng(Configuracao.Fields("CD_CONTA_ENTRADA").Value)
            Dim Filial As Long = CLng(Configuracao.Fields("CD_FILIAL").Value)
            Configuracao.Close()

            ' Both insert paths share this column list. Origin 16 is fixed in their SELECTs.
            Const Insercao As String = "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS (CD_ENTIDADE, CD_CONTA_SAIDA, CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL, " &
                                       "CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE, DS_OBS, " &
                                       "NR_DOCUMENTO, VL_SAIDA, CD_ENTRADA_COMPRA) "

            frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamento no Caixa."
            Application.DoEvents()

            ' The single-row path applies when no item has its own accounting account. If at least
            ' one does, every item gets its own row, and items without an account or history fall
            ' back to the branch's.
            If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA = " & Codigo_Entrada & " AND CD_CONTA_CONTABIL IS NOT NULL") = 0 Then
                Executar_Consulta(Insercao & "SELECT CD_FORNECEDOR, ?, 16, CD_EMPRESA, CD_FILIAL, ?, ?, ?, ?, DT_ENTRADA, DT_ENTRADA, GETDATE(), GETDATE(), " &
                                  "'Lancamento Automático Nota de Entrada a Vista', DS_OBS, NR_DOCUMENTO, VL_TOTAL, CD_ENTRADA " &
                                  "FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ?",
                                  Conta_Avista, Conta_Caixa, Codigo_Usuario, Codigo_Usuario, Historico, Codigo_Entrada)
                ' Busca_Identity gives the code of the row just inserted. The withheld-tax update
                ' and the accounting call both need it.
                Dim Cd_Caixa As Long = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")
                AtualizarCodigoCaixa(Cd_Caixa, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.AVista)

                Dim Desconta_Retencao As Boolean = False
                ' The deduction needs both the purchase setting and a numeric payment form whose
                ' flag is set. An unknown form leaves the deduction off.
                If X_Descontar_Retidos AndAlso IsNumeric(Cd_Forma_Pagamento) Then
                    Dim Forma As Recordset = Executar_Consulta("SELECT ISNULL(X_DESCONTA_RETENCAO_PARCELAS, 0) AS X_DESCONTA_RETENCAO_PARCELAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ?", CLng(Cd_Forma_Pagamento))
                    If Not Forma.EOF Then Desconta_Retencao = CBool(Forma.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value)
                    Forma.Close()
                End If

                If Desconta_Retencao Then
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto."
                    Application.DoEvents()

                    ' The debit drops by the sum of all withheld taxes, with nulls counted as 0;
                    ' e.g. a 1000 note with INSS 110 and ISSQN 50 is debited 840.
                    Executar_Consulta("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET VL_SAIDA = VL_SAIDA - " &
                                      "(SELECT ISNULL(SUM(ISNULL(VL_INSS,0) + ISNULL(VL_ISSQN,0) + ISNULL(VL_IRRF,0) + ISNULL(VL_PIS,0) + ISNULL(VL_COFINS,0) + ISNULL(VL_CSLL,0)), 0) " &
                                      "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE CD_ENTRADA = ?) WHERE CD_LANCAMENTO = ?",
                                      Codigo_Entrada, Cd_Caixa)
                End If

                ' Accounting runs only when X_Contabilizar is set, using the new cash row and the
                ' entry's branch.
                If X_Contabilizar Then Executar_Consulta("EXEC SP_CONTABIL_CONTABILIZAR ?, 2, ?, 1, 1", Cd_Caixa, Filial)
            Else
                ' Items are read into a list and the recordset is closed before any insert runs.
                Dim Itens As Recordset = Executar_Consulta("SELECT CD_ITEM, CD_CONTA_CONTABIL, CD_HISTORICO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = ?", Codigo_Entrada)
                Dim Lista As New List(Of Long())
                Do While Not Itens.EOF
                    ' Array layout: index 0 is the item, 1 the account, 2 the history, matching
                    ' how the insert below uses them.
                    Lista.Add({CLng(Itens.Fields("CD_ITEM").Value),
                               If(IsDBNull(Itens.Fields("CD_CONTA_CONTABIL").Value), Conta_Avista, CLng(Itens.Fields("CD_CONTA_CONTABIL").Value)),
                               If(IsDBNull(Itens.Fields("CD_HISTORICO").Value), Historico, CLng(Itens.Fields("CD_HISTORICO").Value))})
                    Itens.MoveNext()
                Loop
                Itens.Close()

                For Each Item_Caixa As Long() In Lista
                    Executar_Consulta(Insercao & "SELECT CD_FORNECEDOR, ?, 16, CD_EMPRESA, CD_FILIAL, ?, ?, ?, ?, DT_ENTRADA, DT_ENTRADA, GETDATE(), GETDATE(), " &
                                      "'Lancamento Automático Nota de Entrada a Vista', DS_OBS_NF, NR_DOCUMENTO, VL_TOTAL_ITEM, CD_ENTRADA " &
                                      "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = ? AND CD_ITEM = ?",
                                      Item_Caixa(1), Conta_Caixa, Codigo_Usuario, Codigo_Usuario, Item_Caixa(2), Codigo_Entrada, Item_Caixa(0))
                    ' On this path each item row is accounted separately, and no withheld-tax
                    ' deduction is applied.
                    Dim Cd_Caixa As Long = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                    If X_Contabilizar Then Executar_Consulta("EXEC SP_CONTABIL_CONTABILIZAR ?, 2, ?, 1, 1", Cd_Caixa, Filial)
                Next
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' Rows inserted before the error stay written; the caller only sees False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the company generates payables for withheld taxes and the entry has withheld
    ''' taxes recorded, so its instalments are to be generated again with them.
    ''' </summary>
    Private Function VerificarGerarRetidos(ByVal Codigo_Entrada As Integer) As Boolean
        ' Without the company setting, the count is never queried.
        If Not X_Gerar_CP_Imposto_Retido Then Return False

        Dim Retidos As Recordset = Executar_Consulta("SELECT COUNT(*) AS NR_RETIDOS FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE CD_ENTRADA = ?", CLng(Codigo_Entrada))
        ' True only for a positive count of withheld-tax rows for this entry.
        Dim Possui_Retidos As Boolean = Not Retidos.EOF AndAlso CLng(Retidos.Fields("NR_RETIDOS").Value) > 0
        Retidos.Close()
        Return Possui_Retidos
    End Function

End Class
