' Loads one service item of the order open in frm_Pedidos into this form, resets the form for a
' new item, checks whether that order carries freight or other charges, and copies the order's
' header data into the item form. Localizar takes the searched item code from Codigo_Pesquisado
' and the order code from frm_Pedidos.lbl_Cod. It queries SEL_PEDIDOS_SERVICOS through the shared
' recordset TbNotaFaturamentoServicos, fills the controls, then calls Carrega_Dados_Cabecalho and
' Carrega_Totais_Itens before setting button mode 4. Novo may offer to save through Gravar(0)
' before clearing the form and setting button mode 1. Each routine reports exceptions to
' Trata_Erros with its own name instead of rethrowing.
Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub Localizar()

        Try
            If Variaveis.Codigo_Pesquisado = Nothing Then
                Exit Sub
            End If

            ' Type_Cast runs before any field is written. Every assignment below is guarded, so a
            ' column that comes back null or invalid leaves its control as Type_Cast left it.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' conecta com a tabela 
            With TbNotaFaturamentoServicos
                ' The recordset is closed first because ADO raises an error when Open is called on
                ' a recordset that is already open. The command borrows the recordset's
                ' ActiveConnection, so that connection must already be set.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                Dim Cd_Pedido As String = CStr(frm_Pedidos.lbl_Cod.Text)
                Dim Cd_Item As String = CStr(Codigo_Pesquisado)
                Dim Cmd As New ADODB.Command
                Cmd.ActiveConnection = .ActiveConnection
                Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                Cmd.CommandText = "SELECT * FROM DBO.SEL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = ?) AND (CD_ITEM = ?)"
                ' The declared size is Max(1, length), so it is never zero. An empty order code
                ' gets size 1, while "1234" gets size 4.
                Cmd.Parameters.Append(Cmd.CreateParameter("CD_PEDIDO", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Cd_Pedido.Length), Cd_Pedido))
                Cmd.Parameters.Append(Cmd.CreateParameter("CD_ITEM", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Cd_Item.Length), Cd_Item))
                ' The connection argument is omitted because the command supplies it. The value 2
                ' in each of the next two arguments means adOpenDynamic cursor and
                ' adLockPessimistic locking.
                .Open(Cmd, , 2, 2)
            End With

            ' Clearing the searched code means a later call made without a new search exits at the
            ' first check.
            Codigo_Pesquisado = Nothing
            Dim Sql_Codigos As String = String.Empty

            ' passa o resultado para o formulario
            With TbNotaFaturamentoServicos
                ' The test uses <= 0, so a RecordCount of -1 (count unknown) is handled the same
                ' as no rows. In that case the header and totals are not loaded, and the controls
                ' stay as Type_Cast left them.
                If .RecordCount <= 0 Then

                    Call Controla_Botoes(4)

                    Call Loading_Fim(False)

                    Exit Sub

                Else
                    ' Numeric columns are copied only when IsNumeric accepts the value, so a NULL
                    ' CD_ID leaves lbl_ID unchanged.
                    If IsNumeric(.Fields("CD_ID").Value) = True Then
                        lbl_ID.Text = .Fields("CD_ID").Value
                    End If
                    If IsNumeric(.Fields("CD_ITEM").Value) = True Then
                        ed_Item.Text = .Fields("CD_ITEM").Value
                    End If
                    If IsNumeric(.Fields("CD_SERVICO").Value) = True Then
                        txt_Servico.Text = .Fields("CD_SERVICO").Value
                    End If
                    If IsNumeric(.Fields("CD_CME").Value) = True Then
                        txt_CME.Text = .Fields("CD_CME").Value
                    End If
                    If IsNumeric(.Fields("CD_VENDEDOR").Value) = True Then
                        txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                    End If
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) = True Then
                        lbl_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                    End If
                    If IsNumeric(.Fields("NR_QUANTIDADE").Value) = True Then
                        txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                    End If
                    If IsNumeric(.Fields("VL_UNITARIO").Value) = True Then
                        txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                    End If
                    If IsNumeric(.Fields("AL_ISS").Value) = True Then
                        txt_AliquotaISS.Text = .Fields("AL_ISS").Value
                    End If
                    If IsNumeric(.Fields("AL_IRRF").Value) = True Then
                        txt_AliquotaIRRF.Text = .Fields("AL_IRRF").Value
                    End If
                    If IsNumeric(.Fields("AL_INSS").Value) = True Then
                        txt_AliquotaINSS.Text = .Fields("AL_INSS").Value
                    End If
                    If IsNumeric(.Fields("AL_CSLL").Value) = True Then
                        txt_AliquotaCSLL.Text = .Fields("AL_CSLL").Value
                    End If
                    If IsNumeric(.Fields("VL_TOTAL_LIQUIDO").Value) = True Then
                        ed_VlTotal_Liquido_Item.Text = .Fields("VL_TOTAL_LIQUIDO").Value
                    End If

                    ' Date columns are guarded with IsDate and text columns with IsDBNull, which
                    ' follows the same skip-on-invalid rule.
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    If IsDBNull(.Fields("DS_INFO_ADICIONAL_NFE").Value) = False Then
                        txt_OBS.Text = .Fields("DS_INFO_ADICIONAL_NFE").Value
                    End If

                    ' This is the only field with an Else branch. The reason box and its label are
                    ' cleared and hidden unless the record holds a reason, so a previously shown
                    ' reason never lingers.
                    If IsDBNull(.Fields("DS_MOTIVO_VL_UNITARIO").Value) = False Then
                        txt_Motivo_VlUnitario.Text = .Fields("DS_MOTIVO_VL_UNITARIO").Value
                        txt_Motivo_VlUnitario.Visible = True
                        lab_Motivo_VlUnitario.Visible = True
                    Else
                        txt_Motivo_VlUnitario.Text = ""
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False
                    End If

                    If IsNumeric(.Fields("NR_ALTURA_ITEM").Value) = True Then
                        lbl_NrAltura.Text = .Fields("NR_ALTURA_ITEM").Value
                    End If
                    If IsNumeric(.Fields("NR_LARGURA_ITEM").Value) = True Then
                        lbl_NrLargura.Text = .Fields("NR_LARGURA_ITEM").Value
                    End If

                    If IsNumeric(.Fields("VL_M2").Value) = True Then
                        lbl_NrMetro_Quadrado.Text = .Fields("VL_M2").Value
                    End If
                    If IsNumeric(.Fields("VL_M2_CALCULADO").Value) = True Then
                        lbl_NrMetro_Quadrado_Calculado.Text = .Fields("VL_M2_CALCULADO").Value
                    End If

                    ' The minimum height, width and area go into form-level values rather than
                    ' controls. They are only overwritten when numeric, so a null minimum keeps
                    ' the value from an earlier item.
                    If IsNumeric(.Fields("NR_ALTURA_MINIMA").Value) = True Then
                        Nr_Altura_Minima_Produto = .Fields("NR_ALTURA_MINIMA").Value
                    End If
                    If IsNumeric(.Fields("NR_LARGURA_MINIMA").Value) = True Then
                        Nr_Largura_Minima_Produto = .Fields("NR_LARGURA_MINIMA").Value
                    End If

                    If IsNumeric(.Fields("NR_METRO_QUADRADO_MINIMO").Value) = True Then
                        Nr_Metro_Quadrado_Minimo_Produto = .Fields("NR_METRO_QUADRADO_MINIMO").Value
                    End If

                    If IsNumeric(.Fields("VL_UNITARIO_MOEDA").Value) = True Then
                        txt_VlUnitario_Moeda.Text = .Fields("VL_UNITARIO_MOEDA").Value
                    End If

                    If IsNumeric(.Fields("VL_TOTAL_MOEDA").Value) = True Then
                        ed_VlTotal_Moeda.Text = .Fields("VL_TOTAL_MOEDA").Value
                    End If
                    If IsNumeric(.Fields("VL_DESCONTO").Value) = True Then
                        txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                    End If
                    If IsNumeric(.Fields("PR_DESCONTO").Value) = True Then
                        txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                    End If

                    If IsNumeric(.Fields("VL_TOTAL").Value) = True Then
                        ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                    End If

                    ' This status message goes to the form's own status bar, while the start and
                    ' end messages go to frm_Principal's.
                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' Nome do User
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    If IsDBNull(.Fields("DS_SERVICO").Value) = False Then
                        lbl_Servico.Text = .Fields("DS_SERVICO").Value
                    End If
                    If IsDBNull(.Fields("DS_CME").Value) = False Then
                        lbl_CME.Text = .Fields("DS_CME").Value
                    End If
                    If IsDBNull(.Fields("DS_VENDEDOR").Value) = False Then
                        lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                    End If
                    If IsDBNull(.Fields("DS_UNIDADE").Value) = False Then
                        lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                    End If
                    If IsDBNull(.Fields("DS_TABELA_PRECO").Value) = False Then
                        ' The price-table name is shown with a fixed descriptive prefix.
                        lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & .Fields("DS_TABELA_PRECO").Value
                    End If
                    If IsNumeric(.Fields("CD_OBRA").Value) = True Then
                        txt_obra.Text = .Fields("CD_OBRA").Value
                    End If
                    If IsDBNull(.Fields("DS_OBRA").Value) = False Then
                        lbl_obra.Text = .Fields("DS_OBRA").Value
                    End If
                End If
            End With

            ' Header and totals are loaded only after a row was found, because the empty path
            ' returned earlier.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            Call Controla_Botoes(4)

            ' Exibir Saldo Disponível para o Vendedor Flex
            ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' When X_Finalizacao is True, the form is never reset, whatever Comando is.
            If X_Finalizacao = True Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is the interactive path. It stops if btn_Novo is disabled, and asks to
            ' save when btn_Editar is disabled. Answering No goes on to clear the form without
            ' saving.
            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    Select Case MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                        Case MsgBoxResult.Yes

                            ' Gravar runs before the clearing below, so the values being saved are
                            ' still in the controls.
                            Call Gravar(0)

                    End Select
                End If
            End If

            ' fecha o recordset
            If Comando = 2 Then
                ' Only Comando 2 closes the shared recordset; other values leave it open for the
                ' next routine to reuse or close.
                If TbNotaFaturamentoServicos.State = ADODB.ObjectStateEnum.adStateOpen Then TbNotaFaturamentoServicos.Close()
            End If

            ' Clearing, then formatting, then button mode 1 is the order that leaves the form
            ' ready for a new item. Any other value of Comando goes straight here.
            Call Type_Cast(Me)
            Call Formata_Campos()

            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when either other charges or freight on frm_Pedidos is above zero, checking
    ''' other charges first. For example, "0" and "15" give True at the freight test.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean
        Try

            Verifica_Frete = False

            ' The text is compared to 0 by implicit conversion. Empty or non-numeric text throws,
            ' the error is reported, and the function returns the False set above.
            If frm_Pedidos.txt_VlOutras.Text > 0 Then
                Verifica_Frete = True
                Exit Function
            End If

            If frm_Pedidos.txt_VlFrete.Text > 0 Then
                Verifica_Frete = True
                Exit Function
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Function

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' Monta Chave Primaria ID
            ed_Pedido.Text = frm_Pedidos.lbl_Cod.Text

            ed_Cliente.Text = frm_Pedidos.txt_Cliente.Text
            lbl_Cliente.Text = frm_Pedidos.lbl_Cliente.Text
            ed_DtEmissao.Text = frm_Pedidos.txt_DtEmissao.Text

            ' This assignment is unguarded, unlike the indicator code below. An error here goes to
            ' the handler and skips the rest of the routine.
            Vl_Ultima_Cotacao = frm_Pedidos.txt_VlCotacao.Text
            If IsNumeric(frm_Pedidos.txt_Vendedor_Indicador_Venda.Text) = True Then
                ' The indicating-vendor code changes only when the order form's field is numeric;
                ' otherwise it keeps its previous value.
                Cod_Vendedor_Indicador = frm_Pedidos.txt_Vendedor_Indicador_Venda.Text
            End If

            ' The status resets to "Pronto." only on success; on error Trata_Erros is reached
            ' instead.
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

End Class
