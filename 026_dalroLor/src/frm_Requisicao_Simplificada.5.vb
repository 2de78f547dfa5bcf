' Loads a requisition record into this form, prepares the form for a new record, normalises the
' numeric fields and refreshes the requisition totals. Localizar opens TbRequisicao for the code
' held in Codigo_Pesquisado and copies its columns into the controls. It then calls
' Carrega_Totais, which reads TbRequisicao_Total using lbl_Cod.Text as the key and finishes
' through Formata_Campos. Novo resets the form through Formata_Campos and may save at once through
' Gravar. lbl_Cod.Text therefore has to be filled before totals are read. Each method reports
' progress in frm_Principal.st_Status and sends exceptions to Trata_Erros with its own name.
Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

#Region "VARIAVEIS DO FORM"

#End Region

#Region "LOCALIZAR"

    ''' <summary>
    ''' Loads the record picked by another module, so it does nothing unless Codigo_Pesquisado is
    ''' nonzero, and it clears that code once the query is opened, so a second call loads nothing.
    ''' </summary>
    Private Sub Localizar()
        Try

            'VERIFICA SE EXISTE ALGUM CÓDIGO ENVIADO POR OUTRO MODULO
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            '[ STATUS ]
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            'INICIA PROCEDIMENTOS DE LOADING
            Call Loading_Inicia(False)

            ' An ADO Recordset cannot be opened while it is already open, so the previous result
            ' is closed first.
            With TbRequisicao

                'FECHA TABELA CASO ESTEJA ABERTA
                If .State = 1 Then .Close()

                'LOADING PRINCIPAL
                Call Loading_Principal(True)

                ' The code is joined into the SQL unquoted; for Codigo_Pesquisado = 152 the text
                ' ends in "WHERE (CD_REQUISICAO = 152)".
                Dim strsql As String = "SELECT * FROM DBO.SEL_REQUISICAO WHERE (CD_REQUISICAO = " & Codigo_Pesquisado & ")"
                ' No connection argument is passed, so the recordset uses the ActiveConnection it
                ' already holds.
                .Open(strsql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)


                'LIMPA VARIAVEIS GLOBAIS DE PESQUISA
                Codigo_Pesquisado = 0

                strsql = String.Empty

                ' Any count of zero or below ends the load through Loading_Fim, so
                ' Loading_Principal(False) further down is not reached on this path.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                '------------------------------------------------------------------------------------------------------------------------------------------
                '[INFORMACOES GERAIS]
                '------------------------------------------------------------------------------------------------------------------------------------------

                If IsNumeric(.Fields("CD_REQUISICAO").Value) = True Then lbl_Cod.Text = .Fields("CD_REQUISICAO").Value

                ' Each IsNumeric test skips Null columns, so a Null leaves the control's current
                ' text as it was.
                If IsNumeric(.Fields("CD_REQUISICAO").Value) = True Then txt_Codigo.Text = .Fields("CD_REQUISICAO").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) = True Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) = True Then txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) = True Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("CD_STATUS").Value) = True Then ed_Status.Text = .Fields("CD_STATUS").Value

                If IsNumeric(.Fields("CD_CARTEIRA").Value) = True Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) = True Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value

                If IsNumeric(.Fields("CD_OBRA").Value) = True Then txt_Obra.Text = .Fields("CD_OBRA").Value

                'cmb_Operacao
                cmb_Operacao.SelectedIndex = Me.cmb_Operacao.FindString(Format(CDbl(.Fields("CD_OPERACAO").Value), "00"))

                If Not IsDBNull(.Fields("DS_REQUISITANTE").Value) Then txt_Requisitante.Text = .Fields("DS_REQUISITANTE").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                ' Dates go through IsDate and are then assigned as text, so they appear in the
                ' current culture's date format.
                If IsDate(.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                If IsDate(.Fields("DT_ENTREGA").Value) Then txt_DtEntrega.Text = .Fields("DT_ENTREGA").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If Not IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) Then txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                If Not IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) Then lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value

                ' Passes the record's CD_ORIGEM_DADOS here, whereas Novo passes -1.
                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                '[ STATUS ]
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                'RELACIONAMENTOS
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                ' Only DS_ENTIDADE is checked for Null; the label reads "name  -  city/UF", e.g.
                ' "Loja Central  -  Campinas/SP".
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Cliente.Text = _
                                                                 .Fields("DS_ENTIDADE").Value & _
                                                            "  -  " & .Fields("DS_CIDADE_ENTIDADE").Value & _
                                                                    "/" & .Fields("DS_UF_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_OBRA").Value) Then lbl_Obra.Text = .Fields("DS_OBRA").Value

                'FINALIZA PROCEDIMENTOS DE LOADING
                Call Loading_Principal(False)

            End With

            ' The active control's text is copied into txt_DescCampo only when neither frm_Chamou
            ' nor frm_Nome equals "CHAMOU_CADASTRO".
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing AndAlso Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            End If

            '------------------------------------------------------------------------------------------------------------------------------------------
            '[ITENS]
            '------------------------------------------------------------------------------------------------------------------------------------------

            Call Carrega_Totais()
            ' Carrega_Totais runs first and depends on lbl_Cod having been set from CD_REQUISICAO
            ' above.
            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)

            '[ STATUS ]
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors are reported here and not rethrown, so the caller continues after a failed
            ' load.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "NOVO"

    ''' <summary>
    ''' Comando 0 is the interactive path with a button check and a save prompt; Comando 2 closes
    ''' TbRequisicao and skips the automatic save; any other value skips the prompt but can still
    ''' save automatically.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            '[ STATUS ]
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' A disabled New button makes the interactive request do nothing.
                If btn_Novo.Enabled = False Then Exit Sub

                ' With Edit disabled the form holds a record being edited, so the user is asked
                ' whether to save it; 4 + 32 shows Yes/No buttons with a question icon, and 6 is
                ' the Yes result.
                If btn_Editar.Enabled = False Then
                    '6 = Botão SIM
                    'SALVA
                    If MsgBox("Salvar Registro?", 4 + 32, My.Application.Info.Title) = 6 Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                If TbRequisicao.State = 1 Then TbRequisicao.Close()
            End If

            Type_Cast(Me)

            '------------------------------------------------------------------------------------------------------------------------------------------
            '[INFORMACOES GERAIS]
            '------------------------------------------------------------------------------------------------------------------------------------------

            Call Formata_Campos()

            Call Controla_Botoes_Itens(1)

            Call Controla_Botoes(1)
            ' -1 goes in place of the CD_ORIGEM_DADOS value that Localizar passes.
            Call Set_Informacoes_Extras(Me, -1, New Opcoes_Informacoes_Extras(True))

            '------------------------------------------------------------------------------------------------------------------------------------------
            '[ITENS]
            '------------------------------------------------------------------------------------------------------------------------------------------

            Linha_Atual = 0

            ' Linha_Atual is reset to 0 just before the item grid reloads.
            Call Carrega_Grid_Itens()

            '------------------------------------------------------------------------------------------------------------------------------------------

            '[SE FOR NOVO]      
            '------------------------------------------------------------------------------------------------------------------------------------------

            If IsNumeric(Cod_Cliente_Padrao) = True Then
                ' When Cod_Cliente_Padrao is numeric the blank record is saved straight away with
                ' Gravar(0), except on Comando 2.
                If Comando <> 2 Then Call Gravar(0)
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "FORMATA CAMPOS"

    ''' <summary>
    ''' Replaces non-numeric totals and item fields with 0, and quantity with 1. It then formats
    ''' quantity and unit price to their configured decimals and the money fields as "Standard", and
    ''' recomputes the item total from the formatted text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            '[ STATUS ]
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(ed_VlDesconto_Itens.Text) = False Then ed_VlDesconto_Itens.Text = 0
            If IsNumeric(ed_NrItens.Text) = False Then ed_NrItens.Text = 0
            If IsNumeric(ed_VlProdutos.Text) = False Then ed_VlProdutos.Text = 0
            If IsNumeric(ed_VlServicos.Text) = False Then ed_VlServicos.Text = 0
            If IsNumeric(ed_VlTotal.Text) = False Then ed_VlTotal.Text = 0

            If IsNumeric(ed_VlTotal_Item.Text) = False Then ed_VlTotal_Item.Text = 0
            If IsNumeric(txt_VlUnitario.Text) = False Then txt_VlUnitario.Text = 0
            ' Quantity defaults to 1, not 0, so an untouched item line totals to its unit price.
            If IsNumeric(txt_NrQuantidade.Text) = False Then txt_NrQuantidade.Text = 1
            If IsNumeric(txt_VlDesconto_Item.Text) = False Then txt_VlDesconto_Item.Text = 0
            If IsNumeric(txt_PrDesconto_Item.Text) = False Then txt_PrDesconto_Item.Text = 0
            ' Only settings 0 to 7 are handled; any other value leaves the quantity text as typed.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    ' Format rounds, so with 0 decimals a quantity of 2.6 becomes "3", and the
                    ' item total below uses 3.
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
            End Select

            ed_VlDesconto_Itens.Text = Format(ed_VlDesconto_Itens.Text, "Standard")

            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            ed_VlServicos.Text = Format(ed_VlServicos.Text, "Standard")

            txt_VlDesconto_Item.Text = Format(txt_VlDesconto_Item.Text, "Standard")
            txt_PrDesconto_Item.Text = Format(txt_PrDesconto_Item.Text, "Standard")

            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            ' Uses the already rounded text; quantity "2.00" times unit price "10.50" gives 21,
            ' shown as "21.00".
            ed_VlTotal_Item.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)
            ed_VlTotal_Item.Text = Format(ed_VlTotal_Item.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "EDICAO DE ITENS"

#Region "MANIPULACAO DE ITENS"

    ''' <summary>
    ''' True means the requisition total is zero or negative. If ed_VlTotal.Text cannot be
    ''' converted, the error is reported and the function returns the default False.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            If CDbl(ed_VlTotal.Text) <= 0 Then
                Verifica_Itens = True
            Else
                Verifica_Itens = False
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                             Me.Name, Nothing)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Reads the stored counts and sums for the current requisition and puts them in the total
    ''' fields, then reformats them through Formata_Campos.
    ''' </summary>
    Private Sub Carrega_Totais()
        Try
            Dim strsql As String = ""

            '[ STATUS ]
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            ' Closed before reopening, because an open ADO Recordset cannot be opened again.
            With TbRequisicao_Total

                'ATUALIZA TOTAL DA NOTA FISCAL 
                If .State = 1 Then .Close()

                ' lbl_Cod.Text goes into the WHERE clause unquoted, so it must already hold the
                ' numeric requisition code. Only NR_ITENS is replaced by 0 when Null.
                strsql = "SELECT ISNULL(NR_ITENS, 0) AS NR_ITENS, " &
                          "VL_TOTAL, " &
                          "VL_DESCONTO_ITEM, " &
                          "VL_MATERIAIS, " &
                          "VL_SERVICOS " &
                          "FROM DBO.TBL_REQUISICAO WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbRequisicao_Total, strsql)

                strsql = String.Empty

            End With

            With TbRequisicao_Total
                ' Requery runs the query again, so the fields show the values currently stored.
                .Requery()

                ed_VlDesconto_Itens.Text = .Fields("VL_DESCONTO_ITEM").Value
                ed_VlProdutos.Text = .Fields("VL_MATERIAIS").Value
                ed_VlServicos.Text = .Fields("VL_SERVICOS").Value
                ' The displayed total is net of item discounts: VL_TOTAL 500 with VL_DESCONTO_ITEM
                ' 20 shows 480.
                ed_VlTotal.Text = .Fields("VL_TOTAL").Value - .Fields("VL_DESCONTO_ITEM").Value
                ed_NrItens.Text = .Fields("NR_ITENS").Value
            End With

            ' The raw database values are only formatted here, which also recomputes the item line
            ' total.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
