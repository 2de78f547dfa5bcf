' Loads one quote item into the form for viewing and prepares the form for a new item. Localizar
' reads the item chosen in Codigo_Pesquisado for the quote typed in ed_Orcamento through the
' shared TbOrcamentoItens recordset. It copies each usable column into a control or a form-level
' variable and appends stock figures. It then refreshes the client and product grids, the header
' and the totals, and sets the buttons to mode 4. Novo checks permissions, may offer to save
' pending edits, and resets the form through Type_Cast and Formata_Campos while keeping the
' department and subdepartment chosen. It then sets the buttons to mode 1.
Imports System.Math
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Environment
Imports Microsoft.VisualBasic.ApplicationServices
Imports jalneMex
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.TalsaRo
Imports linq2db
Imports Microsoft.Web.WebView2.Core

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Depends on Codigo_Pesquisado being set by a search beforehand, and on ed_Orcamento holding
    ''' the quote number; both together select a single row of SEL_ORCAMENTOS_ITENS.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no item was picked, so nothing is queried and the form is left exactly as
            ' it was.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            Dim TSql As String = ""

            ' Rst refers to the same recordset object as TbOrcamentoItens, so closing and
            ' reopening it here changes the form's recordset, and the checks that read
            ' TbOrcamentoItens below see the newly opened row.
            Dim Rst As ADODB.Recordset = TbOrcamentoItens

            ' State 1 is the ADO open state; an open recordset must be closed before Open can run
            ' again on it.
            If Rst.State = 1 Then Rst.Close()

            ' Val stops at the first non-numeric character and CLng truncates it, so "150" with
            ' item 3 gives WHERE (CD_ORCAMENTO = 150) AND (CD_ITEM = 3), and an empty box gives
            ' order 0.
            TSql = "SELECT * FROM DBO.SEL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = " & CLng(Val(ed_Orcamento.Text)) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
            Rst.Open(TSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            ' Cleared at once so a later call without a fresh search stops at the zero check at
            ' the top.
            Codigo_Pesquisado = 0

            TSql = String.Empty

            ' X_Unidade_Inteira is only recomputed when a row exists with a numeric material;
            ' otherwise it keeps whatever value an earlier item left.
            If Not TbOrcamentoItens.EOF AndAlso IsNothing(TbOrcamentoItens.Fields("CD_MATERIAL").Value) = False AndAlso IsNumeric(TbOrcamentoItens.Fields("CD_MATERIAL").Value) = True Then
                X_Unidade_Inteira = Get_Unidade_Inteira(TbOrcamentoItens.Fields("CD_MATERIAL").Value)
            End If

            ' With no row, the buttons still go to mode 4 and loading ends, but the grids, header
            ' and totals below are not refreshed.
            If Rst.RecordCount <= 0 Then
                Call Controla_Botoes(4)
                Loading_Fim(False)
                Exit Sub
            Else

                ' Each numeric column is copied only when IsNumeric accepts it, so a NULL column
                ' leaves its control as it was after Type_Cast.
                If IsNumeric(Rst.Fields("CD_ID").Value) Then
                    lbl_ID.Text = Rst.Fields("CD_ID").Value
                End If

                If IsNumeric(Rst.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = Rst.Fields("CD_ITEM").Value
                End If

                If IsNumeric(Rst.Fields("CD_MATERIAL").Value) Then
                    txt_Produto.Text = Rst.Fields("CD_MATERIAL").Value
                End If

                If IsNumeric(Rst.Fields("NR_QUANTIDADE").Value) Then
                    txt_NrQuantidade.Text = Rst.Fields("NR_QUANTIDADE").Value
                End If

                If IsNumeric(Rst.Fields("VL_UNITARIO_ST").Value) Then
                    txt_ValorUnitarioSt.Text = Rst.Fields("VL_UNITARIO_ST").Value
                End If

                If IsNumeric(Rst.Fields("VL_UNITARIO").Value) Then
                    txt_VlUnitario.Text = Rst.Fields("VL_UNITARIO").Value
                End If

                If IsNumeric(Rst.Fields("VL_TOTAL").Value) Then
                    ed_VlTotal.Text = Rst.Fields("VL_TOTAL").Value
                End If

                If IsNumeric(Rst.Fields("AL_IPI").Value) Then
                    txt_AliquotaIPI.Text = Rst.Fields("AL_IPI").Value
                End If

                If IsNumeric(Rst.Fields("VL_IPI").Value) Then
                    ed_VLIPI.Text = Rst.Fields("VL_IPI").Value
                End If

                If IsNumeric(Rst.Fields("AL_ICMS").Value) Then
                    txt_AliquotaICMS.Text = Rst.Fields("AL_ICMS").Value
                End If

                If IsNumeric(Rst.Fields("VL_ICMS").Value) Then
                    ed_VLICMS.Text = Rst.Fields("VL_ICMS").Value
                End If

                ' These tax and commission values have no control; they are kept in form-level
                ' variables for use outside this method.
                If IsNumeric(Rst.Fields("CD_CME").Value) Then
                    Cod_CME = Rst.Fields("CD_CME").Value
                End If

                If IsNumeric(Rst.Fields("AL_ICMS_SUBST").Value) Then
                    Aliquota_ICMS_ST = Rst.Fields("AL_ICMS_SUBST").Value
                End If

                If IsNumeric(Rst.Fields("AL_MARGEM_SUBST").Value) Then
                    Aliquota_Margem_ST = Rst.Fields("AL_MARGEM_SUBST").Value
                End If

                If IsNumeric(Rst.Fields("PR_REDUCAO").Value) Then
                    Pr_Reducao_ICMS = Rst.Fields("PR_REDUCAO").Value
                End If

                If IsNumeric(Rst.Fields("PR_COMISSAO").Value) Then
                    Pr_Comissao_Item = Rst.Fields("PR_COMISSAO").Value
                End If

                If IsNumeric(Rst.Fields("NR_ALTURA_ITEM").Value) Then
                    lbl_NrAltura.Text = Rst.Fields("NR_ALTURA_ITEM").Value
                End If

                If IsNumeric(Rst.Fields("NR_LARGURA_ITEM").Value) Then
                    lbl_NrLargura.Text = Rst.Fields("NR_LARGURA_ITEM").Value
                End If

                If IsNumeric(Rst.Fields("VL_M2").Value) Then
                    lbl_NrMetro_Quadrado.Text = Rst.Fields("VL_M2").Value
                End If

                If IsNumeric(Rst.Fields("VL_M2_CALCULADO").Value) Then
                    lbl_NrMetro_Quadrado_Calculado.Text = Rst.Fields("VL_M2_CALCULADO").Value
                End If

                If IsNumeric(Rst.Fields("VL_DESCONTO").Value) Then
                    txt_VlDesconto.Text = Rst.Fields("VL_DESCONTO").Value
                End If

                If IsNumeric(Rst.Fields("PR_DESCONTO").Value) Then
                    txt_PrDesconto.Text = Rst.Fields("PR_DESCONTO").Value
                End If

                If IsNumeric(Rst.Fields("CD_LOTE").Value) Then
                    txt_Lote.Text = Rst.Fields("CD_LOTE").Value
                End If

                If IsNumeric(Rst.Fields("CD_ALMOXARIFADO").Value) Then
                    txt_Almoxarifado.Text = Rst.Fields("CD_ALMOXARIFADO").Value
                End If

                If IsNumeric(Rst.Fields("CD_TABELA_PRECO").Value) Then
                    lbl_Tabela_Preco.Text = Rst.Fields("CD_TABELA_PRECO").Value
                End If

                If IsNumeric(Rst.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then
                    Cod_Tabela_Preco_Validar = Rst.Fields("CD_TABELA_PRECO_ENTIDADE").Value
                End If

                If IsNumeric(Rst.Fields("CD_DEPARTAMENTO").Value) Then
                    txt_Departamento.Text = Rst.Fields("CD_DEPARTAMENTO").Value
                End If

                If IsNumeric(Rst.Fields("CD_SUBDEPARTAMENTO").Value) Then
                    txt_SubDepartamento.Text = Rst.Fields("CD_SUBDEPARTAMENTO").Value
                End If

                If IsNumeric(Rst.Fields("VL_CUSTO_DIGITADO").Value) Then
                    txt_VlCusto.Text = Rst.Fields("VL_CUSTO_DIGITADO").Value
                End If

                If IsNumeric(Rst.Fields("CD_ALMOXARIFADO").Value) Then
                    txt_Almoxarifado.Text = Rst.Fields("CD_ALMOXARIFADO").Value
                End If

                Al_PIS = Rst.Fields("AL_PIS").Value
                Al_COFINS = Rst.Fields("AL_COFINS").Value

                If IsNumeric(Rst.Fields("VL_UNITARIO_MOEDA").Value) Then
                    txt_VlUnitario_Moeda.Text = Rst.Fields("VL_UNITARIO_MOEDA").Value
                End If

                If IsNumeric(Rst.Fields("VL_TOTAL_MOEDA").Value) Then
                    ed_VlTotal_Moeda.Text = Rst.Fields("VL_TOTAL_MOEDA").Value
                End If

                ' Date columns are filtered with IsDate instead of IsNumeric, so NULL or
                ' unparsable dates leave the labels unchanged.
                If IsDate(Rst.Fields("DT_ENTREGA").Value) Then
                    txt_DtEntrega.Text = Rst.Fields("DT_ENTREGA").Value
                End If

                If IsDate(Rst.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = Rst.Fields("DT_CADASTRO").Value
                End If

                If IsDate(Rst.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = Rst.Fields("DT_ATUALIZACAO").Value
                End If

                ' Text columns only need a DBNull check, since any non-null value can be shown as
                ' text.
                If Not IsDBNull(Rst.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = Rst.Fields("DS_OBS").Value
                End If

                If Not IsDBNull(Rst.Fields("DS_DESCONTO_CASCATA").Value) Then
                    lbl_PrDesconto_Cascata.Text = Rst.Fields("DS_DESCONTO_CASCATA").Value
                End If

                ' The reason box and its label are shown only when a reason is stored for the unit
                ' price; otherwise both are cleared and hidden, so nothing carries over from a
                ' previous item.
                If Not IsDBNull(Rst.Fields("DS_MOTIVO_VL_UNITARIO").Value) Then

                    txt_Motivo_VlUnitario.Text = Rst.Fields("DS_MOTIVO_VL_UNITARIO").Value
                    txt_Motivo_VlUnitario.Visible = True
                    lab_Motivo_VlUnitario.Visible = True

                Else

                    txt_Motivo_VlUnitario.Text = ""
                    txt_Motivo_VlUnitario.Visible = False
                    lab_Motivo_VlUnitario.Visible = False

                End If

                '------------------------------------------------------------------------------------------------------

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                '------------------------------------------------------------------------------------------------------

                If Not IsDBNull(Rst.Fields("DS_LOGIN").Value) Then

                    lbl_Usuario.Text = Rst.Fields("DS_LOGIN").Value

                End If

                If Not IsDBNull(Rst.Fields("DS_LOGINAT").Value) Then

                    lbl_UsuarioAt.Text = Rst.Fields("DS_LOGINAT").Value

                End If

                If Not IsDBNull(Rst.Fields("DS_MATERIAL").Value) Then

                    lbl_Produto.Text = Rst.Fields("DS_MATERIAL").Value

                End If

                If Not IsDBNull(Rst.Fields("DS_UNIDADE").Value) Then

                    lbl_Unidade.Text = Rst.Fields("DS_UNIDADE").Value

                End If

                If Not IsDBNull(Rst.Fields("DS_LOTE").Value) Then

                    lbl_Lote.Text = Rst.Fields("DS_LOTE").Value

                End If

                If Not IsDBNull(Rst.Fields("DS_ALMOXARIFADO").Value) Then

                    lbl_Almoxarifado.Text = Rst.Fields("DS_ALMOXARIFADO").Value

                End If

                If Not IsDBNull(Rst.Fields("DS_TABELA_PRECO").Value) Then

                    lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & Rst.Fields("DS_TABELA_PRECO").Value

                End If

                If Not IsDBNull(Rst.Fields("DS_DEPARTAMENTO").Value) Then

                    lbl_Departamento.Text = Rst.Fields("DS_DEPARTAMENTO").Value

                End If

                If Not IsDBNull(Rst.Fields("DS_SUBDEPARTAMENTO").Value) Then

                    lbl_SubDepartamento.Text = Rst.Fields("DS_SUBDEPARTAMENTO").Value

                End If

                ' This replaces the label text, and the stock figures are appended after it, so
                ' this line must run first. A NULL or non-numeric value leaves the figure blank.
                lbl_Estoque.Text = "Vl. Mínimo Venda: " & If(IsNumeric(Rst.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(Rst.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

                If IsNumeric(Rst.Fields("CD_OBRA").Value) Then
                    txt_obra.Text = Rst.Fields("CD_OBRA").Value
                End If

                If Not IsDBNull(Rst.Fields("DS_OBRA").Value) Then
                    lbl_obra.Text = Rst.Fields("DS_OBRA").Value
                End If

                Dim ds_Saldo_Estoque As DataSet = New DataSet

                ' Stock is looked up from the product code just placed in txt_Produto and the
                ' current branch; the result is read only if it has a table with at least one row.
                ds_Saldo_Estoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                If ds_Saldo_Estoque.Tables.Count > 0 Then

                    If ds_Saldo_Estoque.Tables(0).Rows.Count > 0 Then

                        ' Permitted stock is available stock minus quantities held in pending
                        ' quotes, e.g. NR_ESTOQUE 120 and NR_QUANTIDADE_ORCAMENTO 35 show 85 with
                        ' seven decimals. The first two figures are shown with ToString,
                        ' unformatted.
                        lbl_Estoque.Text &= "   Estoque Disponível: " & ds_Saldo_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString & "   Orçamentos Pendentes: " & ds_Saldo_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_ORCAMENTO").ToString & "  Estoque Permitido: " & Format(CDbl(ds_Saldo_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) - CDbl(ds_Saldo_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_ORCAMENTO").ToString), "#,#######0.0000000")

                    End If

                End If

                '------------------------------------------------------------------------------------------------------

                Call Formata_Campos()

                '------------------------------------------------------------------------------------------------------
                ObterTextoValorUnitarioSt()
                '------------------------------------------------------------------------------------------------------

            End If

            ' This only clears the local variable; TbOrcamentoItens still holds the recordset,
            ' open on the loaded row.
            Rst = Nothing

            '----------------------------------------------------------------------------------------------------------------------------------
            'ULTIMOS ORCAMENTOS DO CLIENTE
            Call Carrega_Grid_Ultimos_Orcamentos(ed_Cliente.Text)
            ' Both grids are keyed on ed_Cliente and on the product code filled in above, so they
            ' run after the field copy.
            Call Carrega_Grid_Ultima_Venda(txt_Produto.Text)
            '----------------------------------------------------------------------------------------------------------------------------------

            Call Carrega_Dados_Cabecalho()

            '----------------------------------------------------------------------------------------------------------------------------------

            Carrega_Totais_Itens()

            ' Mode 4 is set both here and in the no-row branch, so the buttons end in the same
            ' state whether or not an item was found.
            Call Controla_Botoes(4)

            Loading_Fim(False)

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The current method name is added through reflection so the error report says which
            ' routine failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 runs the button and permission checks and the save prompt; Comando 2 instead
    ''' closes the item recordset; any other value skips both.
    ''' </summary>
    Public Sub Novo(Comando As Byte)

        Try


            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            ' Cleared before any early exit, so even a refused Novo leaves the item marked as not
            ' being altered.
            X_Alteracao_Item = False

            ' The status-based permission check applies to every Comando value and runs before any
            ' other check.
            If Not ValidarEdicaoPermissaoSituacao("NOVO") Then

                Exit Sub

            End If

            If Comando = 0 Then

                ' A disabled Novo button blocks the interactive path, so only Comando 0 is limited
                ' by the button state.
                If btn_Novo.Enabled = False Then

                    Exit Sub

                End If

                If ValidarPermissaoAdicionarAlterarItens() = False Then

                    Exit Sub

                End If

                ' A disabled Editar button is taken to mean a record is being edited, so the user
                ' is asked whether to save it before the form is reset.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0, False)
                    End If

                End If

            End If

            ' Clearing the searched item code and the product total keeps the new entry from
            ' pointing at the item shown before.
            Codigo_Item_Pesquisado = 0
            ed_TotalVl_Produtos.Text = 0

            ' Closing the recordset here means the next Localizar opens it afresh rather than
            ' reusing the old row.
            If Comando = 2 Then
                'Reinicia Recordset
                If TbOrcamentoItens.State = 1 Then

                    TbOrcamentoItens.Close()

                End If

            End If

            '=================Segura valores de combos================================================================

            Dim Cod_Departamento As String = txt_Departamento.Text
            ' Department and subdepartment codes and names are saved before Type_Cast and
            ' Formata_Campos run, so the user's choice can be written back after them.
            Dim Descr_Departamento As String = Me.lbl_Departamento.Text

            Dim Cod_SubDepartamento As String = txt_SubDepartamento.Text
            Dim Descr_SubDepartamento As String = Me.lbl_SubDepartamento.Text

            '-----------------------------------------------------------------------------------------------------------
            Call Type_Cast(Me)
            Call Formata_Campos()


            ' Mode 1 puts the buttons in the new-record state before the saved values are
            ' restored.
            Call Controla_Botoes(1)

            '=================Repoe valores de combos===============================================================
            If IsNumeric(Cod_Departamento) Then
                txt_Departamento.Text = Cod_Departamento
                Me.lbl_Departamento.Text = Descr_Departamento

            End If

            If IsNumeric(Cod_SubDepartamento) Then
                txt_SubDepartamento.Text = Cod_SubDepartamento
                Me.lbl_SubDepartamento.Text = Descr_SubDepartamento

            End If

            ' Totals are reloaded after the reset so they show the quote's other items, not the
            ' cleared fields.
            Call Carrega_Totais_Itens()

            ' The discount authorizer is cleared so an approval given for the previous item does
            ' not carry over to the new one.
            Cod_Usuario_Autorizou_Desconto = String.Empty

            txt_DescCampo = ""

            st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Errors are reported the same way as in Localizar, with the method name from
            ' reflection.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

End Class
