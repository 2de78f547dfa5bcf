' Loads one requisition record into this form, resets the form for a new entry, puts the total
' fields into number format and checks whether the total is above zero. Localizar reads the
' pending Codigo_Pesquisado, opens TbRequisicao on DBO.SEL_REQUISICAO and copies each column into
' its control only when the value passes a numeric, date or null check. It then refreshes totals
' and button state. Novo can offer to save through Gravar, then clears the form with Type_Cast,
' Formata_Campos and Controla_Botoes(1). Each routine reports progress in frm_Principal.st_Status
' and sends exceptions to Trata_Erros with the routine's name.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoBigData

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

#Region " Rotinas "

    ''' <summary>
    ''' Fills the form from the requisition whose code is in Codigo_Pesquisado, so the caller must
    ''' set that value before calling.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no search is pending. The code is set back to zero after the query opens,
            ' so a second call without a new code returns at once.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status text repaint before the blocking database call.
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbRequisicao

                ' Closes the recordset if it is still open from an earlier load, so it can be
                ' opened again with the new query.
                If (.State = 1) Then .Close()

                Call Loading_Principal(True)

                ' The numeric code is joined straight into the filter; for example, code 125 gives
                ' WHERE (CD_REQUISICAO = 125).
                Dim sqlState As String = "SELECT * FROM DBO.SEL_REQUISICAO WHERE (CD_REQUISICAO = " & Codigo_Pesquisado & ")"

                .Open(sqlState,, 2, 2)

                ' Cleared right after the open, so the same code is not searched again by a later
                ' call.
                Codigo_Pesquisado = 0

                sqlState = String.Empty

                ' With no matching row, the routine ends here. Totals, buttons and the "Pronto."
                ' status are not updated.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Verificando antes se o valor pode ser convertido, para prevenir erros de conversão.

                If IsNumeric(.Fields("CD_REQUISICAO").Value) Then
                    lbl_Cod.Text = .Fields("CD_REQUISICAO").Value
                End If

                ' Dados Gerais.

                If IsNumeric(.Fields("CD_REQUISICAO").Value) Then
                    txt_Codigo.Text = .Fields("CD_REQUISICAO").Value
                End If

                ' Each code column is copied only when IsNumeric passes. DBNull and non-numeric
                ' values leave the control with whatever Type_Cast left in it.
                If IsNumeric(.Fields("CD_FILIAL").Value) Then
                    ed_Filial.Text = .Fields("CD_FILIAL").Value
                End If

                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then
                    txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                End If

                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then
                    txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                End If

                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then
                    txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                End If

                If IsNumeric(.Fields("CD_ORDEM_PRODUCAO").Value) Then
                    txt_Ordem_Producao.Text = .Fields("CD_ORDEM_PRODUCAO").Value
                End If

                If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then
                    txt_Ordem_Servico.Text = .Fields("CD_ORDEM_SERVICO").Value
                End If

                If IsNumeric(.Fields("CD_STATUS").Value) Then
                    ed_Status.Text = .Fields("CD_STATUS").Value
                End If

                If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) Then
                    txt_Conta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value
                End If

                If IsNumeric(.Fields("CD_FUNCIONARIO").Value) Then
                    txt_Funcionario.Text = .Fields("CD_FUNCIONARIO").Value
                End If

                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                End If

                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                End If

                If IsNumeric(.Fields("CD_OBRA").Value) Then
                    txt_Obra.Text = .Fields("CD_OBRA").Value
                End If

                If IsNumeric(.Fields("CD_CONTA_CONTABIL").Value) Then
                    txt_Conta_Contabil.Text = .Fields("CD_CONTA_CONTABIL").Value
                End If

                ' Text columns are checked only for DBNull, so an empty string is still copied.
                If Not IsDBNull(.Fields("DS_ORDEM_TRABALHO").Value) Then
                    txt_Ordem_Trabalho.Text = .Fields("DS_ORDEM_TRABALHO").Value
                End If

                If Not IsDBNull(.Fields("DS_NRO_CONTROLE").Value) Then
                    txt_Nr_Controle.Text = .Fields("DS_NRO_CONTROLE").Value
                End If

                If IsNumeric(.Fields("CD_CONTA_CONTABIL").Value) Then
                    txt_Conta_Contabil.Text = .Fields("CD_CONTA_CONTABIL").Value
                End If

                ' Formats the operation code as two digits (5 becomes "05") and selects the first
                ' combo item that starts with that text. If no item matches, FindString returns -1
                ' and the selection is cleared.
                cmb_Operacao.SelectedIndex = cmb_Operacao.FindString(Format(CDbl(.Fields("CD_OPERACAO").Value), "00"))

                If Not IsDBNull(.Fields("CD_PEDIDO").Value) Then
                    txt_Pedido.Text = .Fields("CD_PEDIDO").Value
                    ' Looks up the customer name of the linked order by joining entities to orders
                    ' on the customer code. An empty string is the fallback value passed to
                    ' retornarValorConsulta.
                    lbl_Pedido.Text = retornarValorConsulta(Of String)(String.Format("SELECT DS_ENTIDADE FROM TBL_ENTIDADES E INNER JOIN TBL_PEDIDOS P ON E.CD_ENTIDADE = P.CD_CLIENTE WHERE P.CD_PEDIDO = {0}", txt_Pedido.Text), "", False)
                End If

                If Not IsDBNull(.Fields("DS_REQUISITANTE").Value) Then
                    txt_Requisitante.Text = .Fields("DS_REQUISITANTE").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS_INTERNA").Value) Then
                    txt_OBS_Interna.Text = .Fields("DS_OBS_INTERNA").Value
                End If

                ' Date columns are assigned as text, so the display follows the current culture's
                ' date format.
                If IsDate(.Fields("DT_EMISSAO").Value) Then
                    txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                End If

                If IsDate(.Fields("DT_ENTREGA").Value) Then
                    txt_DtEntrega.Text = .Fields("DT_ENTREGA").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                If Not IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) Then
                    txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                End If

                If Not IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) Then
                    lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                End If

                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                ' Carregando relacionamentos.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Informações de Usuário.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(.Fields("DS_USUARIO_AUTORIZOU").Value) Then
                    lbl_UsuarioAutorizou_Credito.Text = .Fields("DS_USUARIO_AUTORIZOU").Value
                End If

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then
                    lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then
                    lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                End If

                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then
                    lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                End If

                If Not IsDBNull(.Fields("DS_CLIENTE_ORDEM_PRODUCAO").Value) Then
                    lbl_Ordem_Producao.Text = .Fields("DS_CLIENTE_ORDEM_PRODUCAO").Value
                End If

                If Not IsDBNull(.Fields("DS_CLIENTE_ORDEM_SERVICO").Value) Then
                    lbl_Ordem_Servico.Text = .Fields("DS_CLIENTE_ORDEM_SERVICO").Value
                End If

                If Not IsDBNull(.Fields("DS_STATUS").Value) Then
                    lbl_Status.Text = .Fields("DS_STATUS").Value
                End If

                If Not IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) Then
                    lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_FUNCIONARIO").Value) Then
                    lbl_Funcionario.Text = .Fields("DS_FUNCIONARIO").Value
                End If

                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                End If

                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                End If

                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                    ' Only DS_ENTIDADE is null-checked. The label joins name, city and state as
                    ' "NAME  -  CITY/UF".
                    lbl_Cliente.Text = (.Fields("DS_ENTIDADE").Value & "  -  " &
                                        .Fields("DS_CIDADE_ENTIDADE").Value & "/" &
                                        .Fields("DS_UF_ENTIDADE").Value)
                End If

                If Not IsDBNull(.Fields("DS_OBRA").Value) Then
                    lbl_Obra.Text = .Fields("DS_OBRA").Value
                End If

                If Not IsDBNull(.Fields("CD_PEDIDO").Value) Then
                    txt_Pedido.Text = .Fields("CD_PEDIDO").Value
                End If

                ' Looks up the account description only when the text box holds a number, which
                ' keeps the concatenated filter valid. The filter also restricts by the current
                ' Codigo_Empresa.
                If IsNumeric(txt_Conta_Contabil.Text) Then
                    lbl_Conta_Contabil.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA", "DBO.SEL_PLANO_CONTAS_AFI_OT",
                                                       " CD_CONTA_CONTABIL = " & txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If

                ' Closes the loading indicator opened before the query.
                Call Loading_Principal(False)

            End With

            ' Outside the cadastro call flows, stores the focused control's text in txt_DescCampo.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Totals are loaded after the header fields are filled. Button state 4 follows a
            ' successful load, while Novo uses state 1.
            Call Carrega_Totais()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Microsoft.VisualBasic.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the form for a new record. Comando 0 is the New-button path with its guard and save
    ''' prompt, and 2 also closes TbRequisicao. Any other value goes straight to the reset.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' Clicou no botao Novo.
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar button is the condition for offering to save the current
                ' record through Gravar(0) before the fields are cleared. Answering No discards
                ' it.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then
                ' Closing the recordset drops the loaded record, so nothing stays bound to the
                ' cleared form.
                If (TbRequisicao.State = 1) Then TbRequisicao.Close()
            End If

            Call Type_Cast(Me)

            ' Runs after Type_Cast so the cleared total fields get their zero defaults and number
            ' format.
            Call Formata_Campos()

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Microsoft.VisualBasic.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces any non-numeric value, including empty text, in the totals fields with 0. It then
    ''' applies "Standard" format to the money fields, which gives thousands separators and two
    ''' decimals; for example, 1234.5 becomes "1,234.50" under an en-US culture.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(ed_VlDesconto_Itens.Text) Then
                ed_VlDesconto_Itens.Text = 0
            End If

            If Not IsNumeric(ed_NrItens.Text) Then
                ' The item count is set to zero but is not reformatted below, so it stays a whole
                ' number.
                ed_NrItens.Text = 0
            End If

            If Not IsNumeric(ed_VlProdutos.Text) Then
                ed_VlProdutos.Text = 0
            End If

            If Not IsNumeric(ed_VlServicos.Text) Then
                ed_VlServicos.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If

            ed_VlDesconto_Itens.Text = Format(ed_VlDesconto_Itens.Text, "Standard")
            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            ed_VlServicos.Text = Format(ed_VlServicos.Text, "Standard")
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Microsoft.VisualBasic.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the requisition total is zero or negative, for example "0,00" gives True
    ''' and "15,00" gives False, so callers can tell that no valued items exist.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean

        Try

            If CDbl(ed_VlTotal.Text) <= 0 Then Return True

            Return False

        Catch ex As Exception
            ' If ed_VlTotal holds text that CDbl cannot convert, the error is reported and the
            ' function falls through to its default value of False.
            Call Trata_Erros(ex.Message & Microsoft.VisualBasic.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

#End Region

End Class
