' Validates and saves one requisition line, either a material item or a service, through the
' shared ADO recordset TbRequisicaoItens, then recalculates the requisition and refreshes the
' screen. Control runs from field checks on the ErrorProvider, to a service flag read from
' TBL_MATERIAIS, to a stock check and brand discount check for materials only, and then to writing
' the row. A non-numeric lbl_ID marks a new line to be inserted, while a numeric one means the
' current record is being edited. lbl_Cod holds the requisition code used for item numbering, the
' stock query and the totals procedure.
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 0 clears the item fields for the next entry after a successful save; any other value
    ''' leaves the saved line on screen.
    ''' </summary>
    Private Sub Gravar_Itens(ByVal Comando As Byte)
        Try
            ' While the save button is disabled, saving is refused silently.
            If Not Me.btn_Salvar.Enabled Then
                Exit Sub
            End If

            Dim StQuantidade As String, StOutros As String, Executa_SQL As String
            ' The TAB moves focus off the field being edited before the values are read.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' These checks only flag controls on the ErrorProvider and never exit on their own;
            ' the combined check below decides. CDbl on non-numeric text throws, and the Catch
            ' block then reports it.
            If Not IsNumeric(txt_Produto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, _
                    "Código do Produto é Obrigatório.", _
                    System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, _
                    "A Quantidade deve ser Maior que Zero.", _
                    System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, _
                    "Valor Unitário deve ser Maior que Zero.", _
                    System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, _
                    "O Valor Unitário deve ser Maior que Zero.", _
                    System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' The allowed-days rule is applied only when the emission date parses; a False result
            ' stops the save with nothing written.
            If IsDate(txt_DtEmissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If
            ' A True result means some control still carries an error, so the user is warned and
            ' Seta_Foco_Erro moves the focus.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            Executa_SQL = ""
            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Produto."
            Application.DoEvents()

            'VERIFICANDO SE O ITEM É SERVIÇO
            Dim X_Servico As Boolean
            ' The X_SERVICO flag for this code picks the branch: True writes to
            ' TBL_REQUISICAO_SERVICOS, and False writes to TBL_REQUISICAO_ITENS after the stock
            ' and discount checks.
            X_Servico = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
            If Not X_Servico Then
                'SÓ VERIFICA O ESTOQUE SE O PARÂMETRO CONTROLA ESTOQUE FOR DIFERENTE DE ZERO
                If X_Valida_Estoque And Not cmb_Operacao.SelectedIndex = 1 Then ' Se a Consulta de Estoque estiver Habilitada
                    Dim Estoque_Ds As New DataSet
                    Estoque_Ds = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                    ' If no stock table or row comes back, the check is skipped and saving goes
                    ' on.
                    If Estoque_Ds.Tables.Count > 0 Then
                        If Estoque_Ds.Tables(0).Rows.Count > 0 Then
                            ' For a new line, quantities already in the grid for the same material
                            ' are added to the typed one; for example, typing 5 with grid rows of
                            ' 3 and 2 gives 10. When editing, the loop adds nothing.
                            StQuantidade = txt_NrQuantidade.Text
                            If Me.dgv_Detalhamento.RowCount > 0 Then
                                Dim Contador_Linhas As Integer = dgv_Detalhamento.RowCount - 1
                                For i As Integer = 0 To Contador_Linhas
                                    If Not IsNumeric(lbl_ID.Text) Then
                                        If dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value = txt_Produto.Text Then
                                            StQuantidade = CDbl(StQuantidade) + CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value)
                                        End If
                                    End If
                                Next
                            End If
                            frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Demais Requisições."
                            Application.DoEvents()
                            StOutros = ""
                            ' This sums open (status 1) quantities of the same material in other
                            ' requisitions of this company and branch, excluding the current one.
                            ' A non-numeric result, as when nothing matches, counts as 0.
                            StOutros = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_REQUISICAO_ITENS", "CD_MATERIAL = " & txt_Produto.Text & _
                                                        " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & _
                                                        Codigo_Filial & " AND CD_STATUS = 1 AND CD_REQUISICAO <> " & lbl_Cod.Text)
                            If Not IsNumeric(StOutros) Then
                                StOutros = "0"
                            End If
                            ' With 12 in stock, 10 requested and 4 in other requisitions, 14 > 12
                            ' blocks the save, and each figure is shown to the user.
                            If CDbl(StQuantidade) + CDbl(StOutros) > CDbl(Estoque_Ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString) Then
                                MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbCrLf & _
                                       "Quantidade Disponível: " & Format(CDbl(Estoque_Ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString), "Standard") & vbCrLf & _
                                       "Outras Requisições: " & Format(CDbl(StOutros), "Standard") & vbCrLf & _
                                       "Quantidade Solicitada: " & Format(CDbl(StQuantidade), "Standard"), vbExclamation + vbOKOnly, My.Application.Info.Title)
                                txt_NrQuantidade.Focus()
                                Call Loading_Fim(False)
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                Call Formata_Campos()
                'Verifica o desconto da marca. Da mesma forma que é feito na nota.
                If Get_Desconto_Marca(Me, txt_PrDesconto_Item.Text, txt_FrPagto.Text, txt_Produto.Text) = False Then
                    If txt_PrDesconto_Item.Enabled Then txt_PrDesconto_Item.Focus()
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()
                Call Loading_Inicia(False)
                With TbRequisicaoItens
                    ' State 0 is closed. Opening with CD_REQUISICAO = 0 gives an empty updatable
                    ' set for AddNew, and an open set is reopened the same way for a new line.
                    ' When editing an open set, it is left as is, so the fields below change its
                    ' current record.
                    If .State = 0 Then
                        Executa_SQL = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = 0)"
                        .Open(Executa_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Executa_SQL = String.Empty
                    ElseIf Not IsNumeric(lbl_ID.Text) Then
                        .Close()
                        Executa_SQL = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = 0)"
                        .Open(Executa_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Executa_SQL = String.Empty
                    End If
                    ' Only new lines get AddNew, the creating user and the next item number from
                    ' Busca_MaxItem for this requisition; edits keep the number already in
                    ' ed_Item.
                    If Not IsNumeric(lbl_ID.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_REQUISICAO_ITENS", "CD_REQUISICAO = " & lbl_Cod.Text)
                    End If
                    .Fields("CD_REQUISICAO").Value = lbl_Cod.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_MATERIAL").Value = Me.txt_Produto.Text
                    .Fields("DS_MATERIAL").Value = Me.lbl_Produto.Text
                    .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                    .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto_Item.Text)
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto_Item.Text)
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal_Item.Text)
                    'Promoção
                    If X_Produto_Promocao = False Then
                        .Fields("X_PROMOCAO").Value = 0
                    Else
                        .Fields("X_PROMOCAO").Value = 1
                    End If

                    'Lote Padrão
                    Dim CodigoLote As Integer = ObterCodigoLotePadrao()
                    If CodigoLote > 0 Then
                        .Fields("CD_LOTE").Value = CodigoLote
                    End If

                    'Almoxarifado Padrão
                    Dim CodigoAlmoxarifado As Integer = ObterCodigoAlmoxarifadoPadrao()
                    If CodigoAlmoxarifado > 0 Then
                        .Fields("CD_ALMOXARIFADO").Value = CodigoAlmoxarifado
                    End If

                    ' An empty Promocao is created when none exists so its properties can be read.
                    ' A non-numeric code or an unparseable date is stored as DBNull.
                    If Me.Promocao Is Nothing Then Me.Promocao = New Promocao
                    If IsNumeric(Me.Promocao.CodigoPromocao) Then
                        .Fields("CD_NOME_PROMOCAO").Value = Me.Promocao.CodigoPromocao
                    Else
                        .Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
                    End If

                    If IsDate(Me.Promocao.DataInicio) Then
                        .Fields("DT_INICIO_PROMOCAO").Value = Me.Promocao.DataInicio
                    Else
                        .Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
                    End If

                    If IsDate(Me.Promocao.DataFim) Then
                        .Fields("DT_FIM_PROMOCAO").Value = Me.Promocao.DataFim
                    Else
                        .Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
                    End If
                    'FIM PROMOÇÃO
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Update()
                End With
            Else
                ' Services use the same recordset variable against TBL_REQUISICAO_SERVICOS, store
                ' the code in CD_SERVICO, and skip the discount, promotion, lot and warehouse
                ' fields.
                With TbRequisicaoItens
                    If .State = 0 Then
                        Executa_SQL = "SELECT * FROM DBO.TBL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = 0)"
                        .Open(Executa_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Executa_SQL = String.Empty
                    ElseIf Not IsNumeric(lbl_ID.Text) Then
                        .Close()
                        Executa_SQL = "SELECT * FROM DBO.TBL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = 0)"
                        .Open(Executa_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Executa_SQL = String.Empty
                    End If
                    If Not IsNumeric(lbl_ID.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_REQUISICAO_SERVICOS", "CD_REQUISICAO = " & lbl_Cod.Text)
                    End If
                    .Fields("CD_REQUISICAO").Value = lbl_Cod.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_SERVICO").Value = Me.txt_Produto.Text
                    .Fields("DS_SERVICO").Value = Me.lbl_Produto.Text
                    .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                    .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal_Item.Text)
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Update()
                End With
            End If
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()
            ' The stored procedure recalculates the requisition totals after either kind of line
            ' is stored.
            CnBanco.Execute("SP_TOTAL_REQUISICAO " & Me.lbl_Cod.Text)
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' After an insert, the CD_ID of the updated record is copied into lbl_ID, so the next
            ' save edits this line instead of adding another. After an edit, the current screen
            ' snapshot is compared with the earlier one and recorded against the branch's table,
            ' but only when the earlier snapshot has more than one element.
            If Not IsNumeric(lbl_ID.Text) Then
                If Not X_Servico Then
                    lbl_ID.Text = TbRequisicaoItens.Fields("CD_ID").Value
                Else
                    lbl_ID.Text = TbRequisicaoItens.Fields("CD_ID").Value
                End If
            Else
                Vetor_Dados_Atual_Itens = Carrega_Vetor_Dados_Tela(Me)
                If Vetor_Dados_Anterior_Itens.Length > 1 Then
                    Grava_Vetor_Dados_Tela(Me, If(X_Servico, "TBL_REQUISICAO_SERVICOS", "TBL_REQUISICAO_ITENS"), Me.lbl_ID.Text, Vetor_Dados_Atual_Itens, Vetor_Dados_Anterior_Itens)
                End If
            End If
            ' The grid and totals are reloaded from the database so they reflect the procedure's
            ' results.
            Call Carrega_Grid_Itens()
            Call Carrega_Totais()

            If Comando = 0 Then
                Call Novo_Itens(0)
                txt_DescCampo = ""
            End If
            If txt_Produto.Enabled Then txt_Produto.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' A pending edit is cancelled only when the recordset is open (State 1) and positioned
            ' on a record. The error is then reported with the method name.
            If TbRequisicaoItens.State = 1 AndAlso Not TbRequisicaoItens.BOF AndAlso Not TbRequisicaoItens.EOF Then TbRequisicaoItens.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
