' Handles part of a purchase-order form's record life cycle: clearing the screen for a new order,
' normalizing and formatting the numeric total fields, reloading those totals from the database,
' and duplicating the loaded order. Formata_Campos is the shared last step for screen values. Novo
' calls it after resetting the controls, and Carrega_Totais_NF calls it after filling the totals
' from an aggregate query. Copiar_Registro runs a fixed chain of SQL statements on
' ConexaoBd.cnBanco, keyed first on the order code shown in lbl_Cod and, after the header insert,
' on the new code held in Codigo_Pesquisado. The Subs report progress in frm_Principal.st_Status,
' and every method passes exceptions to Trata_Erros with its own method name.
Imports ADODB
Imports System.Reflection
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares the form for a new order. Comando selects the entry path: 0 runs the button checks
    ''' and the save prompt, 2 closes the open order recordset, and any other value goes straight to
    ''' the reset steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' Lets the status bar repaint before the work starts, because the code runs on the UI
            ' thread.
            Application.DoEvents()

            If Comando = 0 Then
                ' Returns without doing anything when the New button is disabled, and the status
                ' text keeps its "Aguarde..." message.
                If btn_Novo.Enabled = False Then Exit Sub

                ' While btn_Editar is disabled, the user is asked whether to save with Gravar(0)
                ' before the screen is cleared. Answering No discards nothing in the database and
                ' simply continues.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' State 1 is the ADO open state, so an already closed recordset is not closed a
                ' second time.
                If TbOrdemCompra.State = 1 Then TbOrdemCompra.Close()
            End If

            ' Formata_Campos runs after Type_Cast, so whatever Type_Cast leaves in the total
            ' fields is then zero-filled and formatted before Controla_Botoes(1) sets the buttons.
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)


            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes every total and charge text box hold a number and then applies a display format. Novo
    ''' and Carrega_Totais_NF both rely on this to turn empty or non-numeric text into a printable
    ''' value.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Empty or non-numeric text becomes "0", because the integer 0 is converted to a
            ' string on assignment. The Format calls below therefore always receive numeric text.
            If IsNumeric(Me.txt_AliquotaICMS_Conhecimento_Frete.Text) = False Then Me.txt_AliquotaICMS_Conhecimento_Frete.Text = 0
            If IsNumeric(Me.txt_VlFrete_Conhecimento.Text) = False Then Me.txt_VlFrete_Conhecimento.Text = 0
            If IsNumeric(Me.txt_VlFrete_NF.Text) = False Then Me.txt_VlFrete_NF.Text = 0
            If IsNumeric(Me.txt_VlCotacao.Text) = False Then Me.txt_VlCotacao.Text = 0
            If IsNumeric(Me.txt_VlOutras.Text) = False Then Me.txt_VlOutras.Text = 0
            If IsNumeric(Me.txt_VlDesconto.Text) = False Then Me.txt_VlDesconto.Text = 0

            ' ed_NrItens is only zero-filled. It gets no Format call, so an item count such as 3
            ' stays "3" rather than "3.00".
            If IsNumeric(Me.ed_NrItens.Text) = False Then Me.ed_NrItens.Text = 0
            If IsNumeric(Me.ed_VlICMS.Text) = False Then Me.ed_VlICMS.Text = 0
            If IsNumeric(Me.ed_VlIPI.Text) = False Then Me.ed_VlIPI.Text = 0
            If IsNumeric(Me.ed_VlFunrural.Text) = False Then Me.ed_VlFunrural.Text = 0
            If IsNumeric(Me.ed_VlBase_ICMS.Text) = False Then Me.ed_VlBase_ICMS.Text = 0
            If IsNumeric(Me.ed_VlBase_ICMS_Subst.Text) = False Then Me.ed_VlBase_ICMS_Subst.Text = 0
            If IsNumeric(Me.ed_VlICMS_Subst.Text) = False Then Me.ed_VlICMS_Subst.Text = 0

            If IsNumeric(Me.ed_VlProdutos.Text) = False Then Me.ed_VlProdutos.Text = 0
            If IsNumeric(Me.ed_VlTotal.Text) = False Then Me.ed_VlTotal.Text = 0

            ' The named "Standard" format uses thousands separators and two decimals. For example,
            ' 1234.5 is shown as 1,234.50 under the current culture's separators.
            Me.txt_AliquotaICMS_Conhecimento_Frete.Text = Format(Me.txt_AliquotaICMS_Conhecimento_Frete.Text, "Standard")
            Me.txt_VlFrete_Conhecimento.Text = Format(Me.txt_VlFrete_Conhecimento.Text, "Standard")
            Me.txt_VlFrete_NF.Text = Format(Me.txt_VlFrete_NF.Text, "Standard")
            Me.txt_VlOutras.Text = Format(Me.txt_VlOutras.Text, "Standard")
            ' The quotation value alone is converted with CDbl and given four decimals. For
            ' example, 1234.5 becomes 1,234.5000, and 1.5 becomes 1.5000.
            Me.txt_VlCotacao.Text = Format(CDbl(Me.txt_VlCotacao.Text), "#,####0.0000")
            Me.txt_VlDesconto.Text = Format(Me.txt_VlDesconto.Text, "Standard")

            Me.ed_VlICMS.Text = Format(Me.ed_VlICMS.Text, "Standard")
            Me.ed_VlIPI.Text = Format(Me.ed_VlIPI.Text, "Standard")
            Me.ed_VlFunrural.Text = Format(Me.ed_VlFunrural.Text, "Standard")
            Me.ed_VlBase_ICMS.Text = Format(Me.ed_VlBase_ICMS.Text, "Standard")
            Me.ed_VlBase_ICMS_Subst.Text = Format(Me.ed_VlBase_ICMS_Subst.Text, "Standard")
            Me.ed_VlICMS_Subst.Text = Format(Me.ed_VlICMS_Subst.Text, "Standard")

            Me.ed_VlProdutos.Text = Format(Me.ed_VlProdutos.Text, "Standard")
            Me.ed_VlTotal.Text = Format(Me.ed_VlTotal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the order's aggregate figures from the database into the read-only total boxes, then
    ''' reformats them through Formata_Campos.
    ''' </summary>
    Private Sub Carrega_Totais_NF()
        Try
            Dim Sql As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbOrdemCompra_Total
                ' Closes the recordset if it is open, because Abrir_RecordSet below reuses the
                ' same TbOrdemCompra_Total object with a new query.
                If .State = 1 Then .Close()
            End With

            ' ISNULL around each SUM makes the query return one row of zeros even when no row
            ' matches. Val turns non-numeric lbl_Cod text into 0, so an empty code reads as order
            ' 0 and the boxes show zeros.
            Sql = "" _
            & "SELECT ISNULL(SUM(NR_ITENS),0) AS NR_ITENS, " _
                & "ISNULL(SUM(Vl_BASE_ICMS),0) AS Vl_BASE_ICMS, " _
                & "ISNULL(SUM(VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST, " _
                & "ISNULL(SUM(VL_ICMS),0) AS VL_ICMS, " _
                & "ISNULL(SUM(VL_ICMS_SUBST),0) AS VL_ICMS_SUBST, " _
                & "ISNULL(SUM(Vl_IPI),0) AS Vl_IPI, " _
                    & "ISNULL(SUM(VL_FUNRURAL),0) AS VL_FUNRURAL, " _
                & "ISNULL(SUM(VL_MATERIAIS),0) AS VL_MATERIAIS, " _
                & "ISNULL(SUM(VL_TOTAL),0) AS VL_TOTAL " _
            & "FROM DBO.TBL_COMPRAS_ORDEM_COMPRA " _
            & "WHERE (CD_ORDEM_COMPRA = " & Val(Me.lbl_Cod.Text) & ")"
            Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbOrdemCompra_Total, Sql)
            Sql = String.Empty

            ' Requeries the recordset so that the field values read below reflect the current
            ' database contents.
            TbOrdemCompra_Total.Requery()

            Me.ed_VlBase_ICMS.Text = TbOrdemCompra_Total.Fields("VL_BASE_ICMS").Value
            Me.ed_VlICMS.Text = TbOrdemCompra_Total.Fields("Vl_ICMS").Value
            Me.ed_VlBase_ICMS_Subst.Text = TbOrdemCompra_Total.Fields("VL_BASE_ICMS_SUBST").Value
            Me.ed_VlICMS_Subst.Text = TbOrdemCompra_Total.Fields("Vl_ICMS_SUBST").Value
            Me.ed_VlIPI.Text = TbOrdemCompra_Total.Fields("Vl_IPI").Value
            Me.ed_VlFunrural.Text = TbOrdemCompra_Total.Fields("VL_FUNRURAL").Value
            Me.ed_VlProdutos.Text = TbOrdemCompra_Total.Fields("VL_MATERIAIS").Value
            Me.ed_VlTotal.Text = TbOrdemCompra_Total.Fields("VL_TOTAL").Value
            Me.ed_NrItens.Text = TbOrdemCompra_Total.Fields("NR_ITENS").Value

            ' Reformats the raw database numbers, which were assigned as plain text, into the same
            ' display formats used everywhere else on the form.
            Formata_Campos()

            Loading_Fim(False)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the loaded order as a new record, with its header, its items and, optionally, its
    ''' cost-split rows. It then recalculates taxes per item and the order totals, and shows the
    ''' copy through Localizar.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            Dim Sql As String
            Dim tb As Recordset

            ' A non-numeric lbl_Cod means no order is loaded, so there is nothing to copy.
            If IsNumeric(Me.lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            ' Copies the header row with INSERT...SELECT. CD_STATUS and CD_ORIGEM_DADOS are forced
            ' to 1, both user columns are set to Codigo_Usuario, and both dates are set to
            ' GETDATE(). Every other column is copied unchanged from the source order.
            Sql = "" _
            & "INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA (CD_FILIAL, CD_EMPRESA, CD_ENTIDADE, CD_STATUS, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE," _
                                                       & "     CD_USUARIO,             CD_USUARIOAT,       CD_PRAZO_ENTREGA, CD_TRANSPORTADOR, DS_COMPRADOR," _
                                                       & " DS_SOLICITANTE, DS_REFERENTE, DS_IMPOSTOS, DS_ATENCAO, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO," _
                                                       & " VL_FRETE, VL_COTACAO, CD_MOEDA, DT_EMISSAO, DT_ENTREGA_PREVISTA, VL_OUTRAS," _
                                                       & " VL_BASE_ICMS, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_MATERIAIS, VL_BASE_IPI, NR_ITENS," _
                                                       & " VL_TOTAL, VL_FRETEAP, AL_ICMS_FRETEAP, VL_BASE_ICMS_SUBST, CD_VEICULO, CD_OBRA," _
                                                       & " DS_TRANSPORTADOR_DIGITADO, DS_VEICULO_DIGITADO, CD_ORIGEM_DADOS, DS_ORDEM_TRABALHO, DS_NRO_CONTROLE, CD_CONTA_CONTABIL, CD_DEPARTAMENTO)" _
            & "SELECT                                    CD_FILIAL, CD_EMPRESA, CD_ENTIDADE, 1,         CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE," _
                                                       & " " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_PRAZO_ENTREGA, CD_TRANSPORTADOR, DS_COMPRADOR," _
                                                       & " DS_SOLICITANTE, DS_REFERENTE, DS_IMPOSTOS, DS_ATENCAO, DS_OBS, GETDATE(),   GETDATE()," _
                                                       & "      VL_FRETE, VL_COTACAO, CD_MOEDA, DT_EMISSAO, DT_ENTREGA_PREVISTA, VL_OUTRAS," _
                                                       & " VL_BASE_ICMS, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_MATERIAIS, VL_BASE_IPI, NR_ITENS," _
                                                       & " VL_TOTAL, VL_FRETEAP, AL_ICMS_FRETEAP, VL_BASE_ICMS_SUBST, CD_VEICULO, CD_OBRA," _
                                                       & " DS_TRANSPORTADOR_DIGITADO, DS_VEICULO_DIGITADO, 1, DS_ORDEM_TRABALHO, DS_NRO_CONTROLE, CD_CONTA_CONTABIL, CD_DEPARTAMENTO" _
            & " FROM DBO.TBL_COMPRAS_ORDEM_COMPRA" _
            & " WHERE (CD_ORDEM_COMPRA = " & Val(Me.lbl_Cod.Text) & ")"
            ' Each Execute here runs as its own statement. If a later step fails, the rows already
            ' inserted stay in the database, and the error goes to Trata_Erros.
            ConexaoBd.cnBanco.Execute(Sql)

            ' Reads the key of the header row just inserted. This must come before the item copy,
            ' because every later statement keys the new rows on Codigo_Pesquisado.
            Codigo_Pesquisado = Busca_Identity("TBL_COMPRAS_ORDEM_COMPRA")

            frm_Principal.st_Status.Text = "Aguarde... Copiando Produtos."
            Application.DoEvents()

            ' Copies every item of the source order to the new order code, keeping CD_ITEM numbers
            ' and all value columns. Only the user and date columns are replaced.
            Sql = "" _
            & "INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS (    CD_ORDEM_COMPRA,       CD_ITEM, CD_MATERIAL," _
                                                       & "     CD_USUARIO,             CD_USUARIOAT,       CD_CME, DS_CME," _
                                                       & " DT_CADASTRO, DT_ATUALIZACAO, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS," _
                                                       & " AL_IPI, CD_CENTRO_CUSTO, PR_REDUCAO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, VL_BASE_ICMS, VL_BASE_IPI, VL_ICMS," _
                                                       & " VL_ICMS_SUBST, VL_IPI, VL_FRETE, VL_OUTRAS, VL_CUSTO, VL_PIS, VL_COFINS, PR_PIS, PR_COFINS, NR_MARGEM_SITUACAO_TRIBUTARIA," _
                                                       & " VL_FRETEAP, VL_FRETEAP_PIS, VL_FRETEAP_COFINS, VL_FRETEAP_ICMS, AL_ICMS_SUBST, VL_BASE_ICMS_SUBST," _
                                                       & " CD_CLASSIFICACAO_ENTIDADE, VL_BASE_PIS, VL_BASE_COFINS, CD_CONTA_GERENCIAL, CD_UNIDADE_CONVERSAO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, PR_DESCONTO, VL_DESCONTO_ITEM)" _
            & "SELECT                                          " & Codigo_Pesquisado & ", CD_ITEM, CD_MATERIAL," _
                                                      & " " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_CME, DS_CME," _
                                                      & " GETDATE(),   GETDATE(),      DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS," _
                                                      & " AL_IPI, CD_CENTRO_CUSTO, PR_REDUCAO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, VL_BASE_ICMS, VL_BASE_IPI, VL_ICMS," _
                                                      & " VL_ICMS_SUBST, VL_IPI, VL_FRETE, VL_OUTRAS, VL_CUSTO, VL_PIS, VL_COFINS, PR_PIS, PR_COFINS, NR_MARGEM_SITUACAO_TRIBUTARIA," _
                                                      & " VL_FRETEAP, VL_FRETEAP_PIS, VL_FRETEAP_COFINS, VL_FRETEAP_ICMS, AL_ICMS_SUBST, VL_BASE_ICMS_SUBST," _
                                                      & " CD_CLASSIFICACAO_ENTIDADE, VL_BASE_PIS, VL_BASE_COFINS, CD_CONTA_GERENCIAL, CD_UNIDADE_CONVERSAO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, PR_DESCONTO, VL_DESCONTO_ITEM" _
            & " FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS" _
            & " WHERE (CD_ORDEM_COMPRA = " & Val(Me.lbl_Cod.Text) & ")"
            ConexaoBd.cnBanco.Execute(Sql)


            ' When xCopiarDesdobramento is set, cost-split rows for CD_ORIGEM 20 and 19 are read
            ' from SEL_CUSTOS_DESDOBRADOS. They are re-inserted into TBL_CUSTOS_DESDOBRADOS with
            ' CD_LANCAMENTO pointing at the new order and with the user and date columns
            ' refreshed.
            If xCopiarDesdobramento = True Then
                Sql = "" _
                & "INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS (" _
                        & " CD_LANCAMENTO,      CD_ORIGEM, CD_ITEM," _
                        & " DS_NOME_FORMULARIO, CD_USUARIO,       CD_USUARIOAT,     CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO," _
                        & " DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL," _
                        & " DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF," _
                        & " CD_VEICULO, CD_OBRA" _
                        & ") " _
                & String.Format("SELECT								 {0}, CD_ORIGEM, CD_ITEM," _
                        & " DS_NOME_FORMULARIO, {1}, {2}, CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO," _
                        & " DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, GETDATE(),      GETDATE(),   DT_PAGAMENTO, CD_CONTA_GERENCIAL," _
                        & " DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF," _
                        & " CD_VEICULO, CD_OBRA" _
                & " FROM SEL_CUSTOS_DESDOBRADOS" _
                & " WHERE CD_ORIGEM = 20 AND CD_LANCAMENTO = {3}", Codigo_Pesquisado, Codigo_Usuario, Codigo_Usuario, Val(Me.lbl_Cod.Text))
                ' In the format string, {0} is the new order code, {1} and {2} are the user code,
                ' and {3} is the source order code.
                ConexaoBd.cnBanco.Execute(Sql)

                Sql = "" _
                & "INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS (" _
                        & " CD_LANCAMENTO,      CD_ORIGEM, CD_ITEM," _
                        & " DS_NOME_FORMULARIO, CD_USUARIO,       CD_USUARIOAT,     CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO," _
                        & " DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL," _
                        & " DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF," _
                        & " CD_VEICULO, CD_OBRA" _
                        & ") " _
                & String.Format("SELECT								 {0}, CD_ORIGEM, CD_ITEM," _
                        & " DS_NOME_FORMULARIO, {1}, {2}, CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO," _
                        & " DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, GETDATE(),      GETDATE(),   DT_PAGAMENTO, CD_CONTA_GERENCIAL," _
                        & " DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF," _
                        & " CD_VEICULO, CD_OBRA" _
                & " FROM SEL_CUSTOS_DESDOBRADOS" _
                & " WHERE CD_ORIGEM = 19 AND CD_LANCAMENTO = {3}", Codigo_Pesquisado, Codigo_Usuario, Codigo_Usuario, Val(Me.lbl_Cod.Text))
                ' The second statement is identical to the first except for CD_ORIGEM = 19, so
                ' each origin is copied in its own pass.
                ConexaoBd.cnBanco.Execute(Sql)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Itens."
            Application.DoEvents()

            tb = New RecordsetClass
            Sql = ""
            'processando inclusão de impostos conforme material e cme para o novo registro
            With tb
                .ActiveConnection = ConexaoBd.cnBanco
                ' A client-side cursor gives an actual RecordCount, which the check below depends
                ' on.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Lists the items just copied, so the tax procedure runs once for each item of the
                ' new order.
                Sql = "SELECT CD_CME, CD_ITEM, CD_MATERIAL FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE CD_ORDEM_COMPRA = " & Codigo_Pesquisado

                'Efetua a abertura das tabelas no caso as principais
                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, tb, Sql)
                Sql = String.Empty

                Try
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                    Application.DoEvents()

                    While Not .EOF
                        ' Calls the tax procedure with the new order code, the item number and the
                        ' material code for the current row. For example, item 2 with material 15
                        ' on order 900 becomes "SP_CALCULA_IMPOSTOS_COMPRAS_ORDEM_COMPRA
                        ' 900,2,15".
                        ConexaoBd.cnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_ORDEM_COMPRA " & Codigo_Pesquisado & "," & .Fields("CD_ITEM").Value & "," & .Fields("CD_MATERIAL").Value)

                        .MoveNext()
                    End While
                End If

                Finally
                ' The Finally block closes the item recordset even when a procedure call fails,
                ' and the exception then reaches the outer Catch.
                Fechar_Recordset(tb)
                End Try
            End With
            tb = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            ' The order totals are recalculated only after every item's taxes have been
            ' recalculated, so the totals reflect those results.
            ConexaoBd.cnBanco.Execute("SP_TOTAL_COMPRAS_ORDEM_COMPRA " & Codigo_Pesquisado)

            MsgBox("Cópia Efetuada com Sucesso!", vbInformation, My.Application.Info.Title)

            ' Localizar is called after the success message, with Codigo_Pesquisado already
            ' holding the new order code.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Reports whether the order has no positive total. It returns True when ed_VlTotal is zero or
    ''' negative. If the text cannot be converted, Trata_Erros runs and the function falls through
    ''' to its default, False.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            ' For example, "0,00" or "-5" returns True, while "12,50" returns False.
            If CDbl(ed_VlTotal.Text) <= 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
End Class
