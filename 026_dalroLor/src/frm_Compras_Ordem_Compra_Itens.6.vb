' Loads one item of a purchase order into this form from the shared ADO recordset
' TbOrdemCompraItens, resets the form for a new item, and copies header values from the parent
' order form. Localizar opens the recordset filtered by the parent form's order code and
' Codigo_Pesquisado, fills the controls, and only then runs Carrega_Dados_Cabecalho,
' Carrega_Totais_Itens, Controla_Botoes and the recent purchases grid. Novo may offer to save
' before clearing the form, and with Comando 2 it closes the shared recordset. Each method sends
' its errors to Trata_Erros together with its own name.
#Region "Imports"

Imports nMivorio.TabOrder
Imports ADODB

#End Region

Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

#Region "Funções do Sistema"

    ''' <summary>
    ''' Takes the item code from Codigo_Pesquisado and the order code from lbl_Cod on
    ''' frm_Compras_Ordem_Compra, so both must be set before this is called.
    ''' </summary>
    Private Sub Localizar()

        Try
            ' A zero code means no item was chosen, so the method returns before touching the form
            ' or the recordset.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Loading_Inicia(False)

            Dim myRS As Recordset
            Dim sSql As String

            ' myRS and TbOrdemCompraItens point to the same Recordset object, so the field reads
            ' below through either name see the row opened here.
            myRS = TbOrdemCompraItens

            ' State 1 is adStateOpen, and ADO raises an error when Open is called on a recordset
            ' that is already open, so it is closed first.
            If myRS.State = 1 Then myRS.Close()

            ' Both codes are built into the text. For example, lbl_Cod "15" and Codigo_Pesquisado
            ' 3 give "... WHERE (CD_ORDEM_COMPRA = 15) AND (CD_ITEM = 3)". A non-numeric lbl_Cod
            ' makes CLng throw, which goes to the Catch.
            sSql = "SELECT * FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = " & CLng(frm_Compras_Ordem_Compra.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
            ' No connection is passed, so Open uses the ActiveConnection the recordset already
            ' carries.
            myRS.Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' The search code is cleared right after use, so a later call does nothing until a new
            ' code is set.
            Codigo_Pesquisado = 0
            sSql = String.Empty

            ' Using <= 0 treats both 0 and -1 (count not known to the cursor) as not found.
            If myRS.RecordCount <= 0 Then
                'Codigo não encontrado!
                '--------------------------------------------------------------------------------------------------------
                Controla_Botoes(4)
                ' Leaving here skips the header load, the totals and the final "Pronto." status.
                Loading_Fim(False)
                Exit Sub
            Else
                ' Numeric fields are copied only when IsNumeric holds, so a NULL value leaves the
                ' control with whatever text it already had.
                If IsNumeric(TbOrdemCompraItens.Fields("CD_ID").Value) Then lbl_ID.Text = TbOrdemCompraItens.Fields("CD_ID").Value
                If IsNumeric(TbOrdemCompraItens.Fields("CD_ITEM").Value) Then ed_Item.Text = TbOrdemCompraItens.Fields("CD_ITEM").Value
                If IsNumeric(TbOrdemCompraItens.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = TbOrdemCompraItens.Fields("CD_MATERIAL").Value
                If IsNumeric(TbOrdemCompraItens.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = TbOrdemCompraItens.Fields("NR_QUANTIDADE").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = TbOrdemCompraItens.Fields("VL_UNITARIO").Value
                If IsNumeric(TbOrdemCompraItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value) Then lbl_NrQuantidade_Convertida.Text = TbOrdemCompraItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_UNITARIO_CONVERTIDO").Value) Then lbl_VlUnitario_Convertido.Text = TbOrdemCompraItens.Fields("VL_UNITARIO_CONVERTIDO").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = TbOrdemCompraItens.Fields("VL_TOTAL").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_UNITARIO_MOEDA").Value) Then txt_VlUnitario_Moeda.Text = TbOrdemCompraItens.Fields("VL_UNITARIO_MOEDA").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_TOTAL_MOEDA").Value) Then ed_VlTotal_Moeda.Text = TbOrdemCompraItens.Fields("VL_TOTAL_MOEDA").Value
                If IsNumeric(TbOrdemCompraItens.Fields("AL_ICMS").Value) Then txt_AliquotaICMS.Text = TbOrdemCompraItens.Fields("AL_ICMS").Value
                If IsNumeric(TbOrdemCompraItens.Fields("AL_ICMS_SUBST").Value) Then txt_AliquotaICMS_ST.Text = TbOrdemCompraItens.Fields("AL_ICMS_SUBST").Value
                If IsNumeric(TbOrdemCompraItens.Fields("AL_IPI").Value) Then txt_AliquotaIPI.Text = TbOrdemCompraItens.Fields("AL_IPI").Value
                If IsNumeric(TbOrdemCompraItens.Fields("AL_FUNRURAL").Value) Then txt_AliquotaFunrural.Text = TbOrdemCompraItens.Fields("AL_FUNRURAL").Value
                If IsNumeric(TbOrdemCompraItens.Fields("PR_REDUCAO").Value) Then txt_PrReducao.Text = TbOrdemCompraItens.Fields("PR_REDUCAO").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_ICMS_SUBST").Value) Then txt_VlSubstTributaria.Text = TbOrdemCompraItens.Fields("VL_ICMS_SUBST").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_CUSTO").Value) Then ed_VlCusto.Text = TbOrdemCompraItens.Fields("VL_CUSTO").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_PIS").Value) Then txt_VlPis.Text = TbOrdemCompraItens.Fields("VL_PIS").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_COFINS").Value) Then txt_VlCofins.Text = TbOrdemCompraItens.Fields("VL_COFINS").Value
                If IsNumeric(TbOrdemCompraItens.Fields("PR_PIS").Value) Then txt_PrPis.Text = TbOrdemCompraItens.Fields("PR_PIS").Value
                If IsNumeric(TbOrdemCompraItens.Fields("PR_COFINS").Value) Then txt_PrCofins.Text = TbOrdemCompraItens.Fields("PR_COFINS").Value
                If IsNumeric(TbOrdemCompraItens.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) Then txt_PrMargem_ST.Text = TbOrdemCompraItens.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
                If IsNumeric(TbOrdemCompraItens.Fields("CD_CENTRO_CUSTO").Value) Then txt_Centro_Custo.Text = TbOrdemCompraItens.Fields("CD_CENTRO_CUSTO").Value
                If IsNumeric(TbOrdemCompraItens.Fields("CD_CONTA_GERENCIAL").Value) Then txt_Conta_Gerencial.Text = TbOrdemCompraItens.Fields("CD_CONTA_GERENCIAL").Value
                If IsNumeric(TbOrdemCompraItens.Fields("CD_UNIDADE_CONVERSAO").Value) Then txt_Unidade_Conversao.Text = TbOrdemCompraItens.Fields("CD_UNIDADE_CONVERSAO").Value
                ' The conversion factor is kept as text in Nr_Fator_Conversao, because it is
                ' appended to the conversion unit label further down and must be read first.
                If IsNumeric(TbOrdemCompraItens.Fields("NR_FATOR_CONVERSAO").Value) Then Nr_Fator_Conversao = CStr(TbOrdemCompraItens.Fields("NR_FATOR_CONVERSAO").Value)
                If IsNumeric(TbOrdemCompraItens.Fields("CD_CME").Value) Then txt_CME.Text = TbOrdemCompraItens.Fields("CD_CME").Value
                ' Free-text fields are checked with IsDBNull instead of IsNumeric, and the date
                ' fields below are checked with IsDate.
                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_OBS").Value) Then txt_OBS.Text = TbOrdemCompraItens.Fields("DS_OBS").Value
                If IsDate(TbOrdemCompraItens.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbOrdemCompraItens.Fields("DT_CADASTRO").Value
                If IsDate(TbOrdemCompraItens.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbOrdemCompraItens.Fields("DT_ATUALIZACAO").Value
                If IsNumeric(TbOrdemCompraItens.Fields("VL_DESCONTO_ITEM").Value) Then txt_VlDesconto.Text = TbOrdemCompraItens.Fields("VL_DESCONTO_ITEM").Value
                If IsNumeric(TbOrdemCompraItens.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = TbOrdemCompraItens.Fields("PR_DESCONTO").Value
                If IsDate(TbOrdemCompraItens.Fields("DT_ENTREGA").Value) Then txt_DtEntrega.Text = TbOrdemCompraItens.Fields("DT_ENTREGA").Value
                If IsNumeric(TbOrdemCompraItens.Fields("CD_ORDEM_SERVICO").Value) Then txt_Ordem_Servico.Text = TbOrdemCompraItens.Fields("CD_ORDEM_SERVICO").Value
                ' The CST label is always rewritten, with "---" when the value is NULL, so it
                ' never keeps a value from the previous item.
                If Not IsDBNull(TbOrdemCompraItens.Fields("CD_SITTRIBUTARIA").Value) Then
                    lbl_CST.Text = "CST: " & TbOrdemCompraItens.Fields("CD_SITTRIBUTARIA").Value
                Else
                    lbl_CST.Text = "CST: ---"
                End If


                'Carrega Dados Relacionados
                '----------------------------------------------------------------------------------------------------------------------
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbOrdemCompraItens.Fields("DS_LOGIN").Value
                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbOrdemCompraItens.Fields("DS_LOGINAT").Value
                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = TbOrdemCompraItens.Fields("DS_MATERIAL").Value
                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = TbOrdemCompraItens.Fields("DS_UNIDADE").Value
                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = TbOrdemCompraItens.Fields("DS_CENTRO_CUSTO").Value
                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_CONTA_GERENCIAL").Value) Then lbl_Conta_Gerencial.Text = TbOrdemCompraItens.Fields("DS_CONTA_GERENCIAL").Value
                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_CME").Value) Then lbl_CME.Text = TbOrdemCompraItens.Fields("DS_CME").Value
                ' This is read through myRS, which is the same object as TbOrdemCompraItens.
                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_CLIENTE_ORDEM_SERVICO").Value) Then lbl_Ordem_Servico.Text = myRS.Fields("DS_CLIENTE_ORDEM_SERVICO").Value

                ' The service order date is appended to the client name. If the name is NULL but
                ' the date exists, the date is added to the label's previous text.
                If IsDate(TbOrdemCompraItens.Fields("DT_EMISSAO_ORDEM_SERVICO").Value) Then lbl_Ordem_Servico.Text = lbl_Ordem_Servico.Text & " " & TbOrdemCompraItens.Fields("DT_EMISSAO_ORDEM_SERVICO").Value
                If Not IsDBNull(TbOrdemCompraItens.Fields("DS_UNIDADE_CONVERSAO").Value) Then
                    lbl_Unidade_Conversao.Text = TbOrdemCompraItens.Fields("DS_UNIDADE_CONVERSAO").Value
                    ' For example, unit "CX" with factor "12" gives "CX  (Fator de Conversão:
                    ' 12)".
                    lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
                End If

            End If

            ' Only the local reference is dropped; TbOrdemCompraItens stays open on the loaded
            ' row.
            myRS = Nothing
            txt_DescCampo = Me.ActiveControl.Text

            ' The header values come from the parent order form, not from the item row.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Controla_Botoes(4)

            ' Uses the product code that was just loaded into txt_Produto.
            Carrega_Grid_Ultimas_Compras(txt_Produto.Text)

            Loading_Fim(False)


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The method name comes from reflection, so the error text always names the method
            ' that failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' With Comando 0 the user may be asked to save first, and with Comando 2 the shared recordset
    ''' is closed. In every case the form is then reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            ' When the parent order's status text equals 2, no new item can be started. Text that
            ' is not numeric raises a conversion error, which is caught.
            If frm_Compras_Ordem_Compra.ed_Status.Text = 2 Then Exit Sub

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' On the user-driven path, nothing happens while the Novo button is disabled.
                If Not btn_Novo.Enabled Then Exit Sub

                'Valida Gravação
                If Not btn_Editar.Enabled Then
                    ' Answering Yes runs Gravar(0) before the fields are cleared, so pending
                    ' values are saved before Formata_Campos resets them.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If

            End If

            If Comando = 2 Then
                'Fecha Tabela
                If TbOrdemCompraItens.State = 1 Then TbOrdemCompraItens.Close()
            End If

            ' The reset runs in this order: Type_Cast, then field formatting, then button state 1.
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)


            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the order number, the supplier and the last quotation value from
    ''' frm_Compras_Ordem_Compra, and the branch state from the main form's status bar.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Ordem_Compra.Text = frm_Compras_Ordem_Compra.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Compras_Ordem_Compra.txt_Fornecedor.Text
            lbl_Fornecedor.Text = frm_Compras_Ordem_Compra.lbl_Fornecedor.Text
            Vl_Ultima_Cotacao = frm_Compras_Ordem_Compra.txt_VlCotacao.Text
            Ds_UF_Filial = frm_Principal.st_UF.Text
            ' Takes the last two characters of the supplier label as its state. For example,
            ' "Fornecedor Ltda - SP" gives "SP", so the label must end with the state code.
            Ds_UF_Entidade = Microsoft.VisualBasic.Right(frm_Compras_Ordem_Compra.lbl_Fornecedor.Text, 2)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub


#End Region


End Class
