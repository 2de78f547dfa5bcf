' Fills and checks the tax and pricing rules for one line item of a billing invoice. It takes the
' client and the invoice from the parent frm_Notas_Faturamento form, and the product and the CME
' code from this form. Get_Aliquota_ICMS decides whether the item carries ICMS and ICMS ST, loads
' the rate and the ST margin from material, CME and state tables, and then applies the user's edit
' permissions to the CME and rate controls. Get_Margem_Minima compares the saved item's margin
' against the product's minimum, or the subgroup's minimum when the product has none, and removes
' the item unless the sale is authorized. Verifica_Regra_Venda blocks the current material when a
' subgroup sales rule pairs it with a material already in the item grid. All three need numeric
' product and CME fields, use the shared CnBanco connection and st_Status bar, and report
' exceptions through Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Permission flag for lkb_CME, txt_CME and btn_CME. When a user code is set, Get_Aliquota_ICMS
    ''' applies it at its end, overriding any enable state set earlier in that method.
    ''' </summary>
    Private X_Altera_CME As Boolean
    ''' <summary>
    ''' Permission flag for the ICMS rate box and its label. It is applied the same way after the
    ''' rate is loaded, so it can re-enable a box that the CME rules have just disabled.
    ''' </summary>
    Private X_Altera_ICMS As Boolean

    ''' <summary>
    ''' Sets the ICMS rate and the ST margin for the current product under the current CME code. The
    ''' client's state registration decides whether the client is a contributor, which picks the CME
    ''' flag that enables ICMS. The client's and the branch's states then pick where the rate comes
    ''' from. The method returns quietly when the product or the CME is not numeric. Any exception
    ''' goes to Trata_Erros, and the fields stay as far as the method got.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS()
        Try
            Dim Ds_SQL As String
            Dim Ds_IE As String
            Dim Nr_Gera_ICMS As Long
            Dim X_ICMS As Boolean
            Dim Cod_Tributacao As Long

            ' Product and CME both go straight into the SQL filters below, so nothing happens
            ' until both are numeric.
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            If Not IsNumeric(txt_CME.Text) Then
                Exit Sub
            End If

            'Bloqueia Credito Imposto para Cliente
            Bloqueia_Aliquota_ICMS()

            Nr_Gera_ICMS = 0

            st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            ' DoEvents lets the status text repaint before each blocking query, and it also lets
            ' the form process other input while the method runs.
            Application.DoEvents()

            Ds_IE = ""

            Dim rcdConsultaIE_Aux As New ADODB.Recordset

            st_Status.Text = "Aguarde... Pesquisando Dados da Entidade."
            Application.DoEvents()

            With rcdConsultaIE_Aux
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The client code comes from the parent invoice form. CLng throws on a blank or
                ' non-numeric value, and that exception lands in the Catch.
                Ds_SQL = "SELECT NR_IE, CD_TRIBUTACAO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(frm_Notas_Faturamento.txt_Cliente.Text)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rcdConsultaIE_Aux, Ds_SQL)
                Ds_SQL = String.Empty

                ' With no entity row, the client is handled as exempt and Cod_Tributacao stays 0,
                ' so the Simples margin further down is never chosen.
                If .RecordCount > 0 Then
                    Ds_IE = .Fields("NR_IE").Value
                    Cod_Tributacao = .Fields("CD_TRIBUTACAO").Value
                Else
                    Ds_IE = "ISENTO"
                End If
                .Close()
            End With
            rcdConsultaIE_Aux = Nothing

            ' Only the exact text ISENTO, whether it comes from the table or from a missing row,
            ' counts as non-contributor. Any other value, even a blank one, sets Nr_Gera_ICMS to
            ' 1.
            If Ds_IE = "ISENTO" Then
                Nr_Gera_ICMS = 0
            Else
                Nr_Gera_ICMS = 1
            End If

            X_ICMS = False


            If Nr_Gera_ICMS = 1 Then
                ' Contributors and non-contributors each have their own ICMS switch on the CME
                ' row.
                X_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
            Else
                X_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
            End If

            ' When the CME turns ICMS off, the rate is forced to 0 and the box is locked.
            If X_ICMS = False Then
                txt_Aliquota_ICMS.Enabled = False
                lab_Aliquota_ICMS.Enabled = False
                txt_Aliquota_ICMS.Text = 0
            Else
                txt_Aliquota_ICMS.Enabled = True
                lab_Aliquota_ICMS.Enabled = True
                ' Same-state sale: the rate is taken from three sources in order, and each later
                ' source overrides the earlier one when it yields a usable value.
                If Ds_UF_Entidade = Ds_UF_Filial Then
                    st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                    Application.DoEvents()

                    txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                    ' Falls back to the invoice's state view when the material has no internal
                    ' rate or a rate of 0. The text is compared numerically against 0.
                    If String.IsNullOrEmpty(txt_Aliquota_ICMS.Text) OrElse txt_Aliquota_ICMS.Text = 0 Then
                        txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text), "", "")
                    End If
                    ' A numeric result from Get_ICMS_Detalhamento_Empresa_Filial replaces
                    ' whichever rate was loaded above, and a non-numeric result leaves that rate
                    ' as it is.
                    Dim CodigoCenarioFiscal As String = Get_ICMS_Detalhamento_Empresa_Filial(txt_Produto.Text)
                    If IsNumeric(CodigoCenarioFiscal) Then
                        txt_Aliquota_ICMS.Text = CodigoCenarioFiscal
                    End If
                Else
                    ' The rate comes from the invoice's state view, keyed by the invoice code on
                    ' the parent form: the interstate rate for a contributor, the internal rate
                    ' for a non-contributor.
                    st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                    Application.DoEvents()
                    If Nr_Gera_ICMS = 1 Then
                        txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text), "", "")
                    Else
                        txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text), "", "")
                    End If
                End If
            End If
            'Fim
            st_Status.Text = "Aguarde... Verificando se Calcula ICMS ST."
            Application.DoEvents()
            ' X_SITTRIBUTARIA on the CME row decides whether ST applies at all. When it is false,
            ' the ST rate and the ST margin are both zeroed and locked. When it is true, only the
            ' margin is loaded here.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_SITTRIBUTARIA", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "") = False Then
                txt_AliquotaICMS_ST.Enabled = False
                lab_AliquotaICMS_ST.Enabled = False
                txt_AliquotaICMS_ST.Text = 0
                txt_PrMargem_ST.Enabled = False
                lab_PrMargem_ST.Enabled = False
                txt_PrMargem_ST.Text = 0

            Else
                ' Under method 1, whatever the base, tax regime 4 within the branch's state uses the
                ' Simples margin. The other regimes, or an interstate sale, use the normal product
                ' margin. Any other method reads the margin set for the client's state.
                If Nr_Metodo_Calculo_ST = 1 Then
                    ' Both values of Nr_Metodo_Calculo_ST_Base lead to the same lookups, so the
                    ' base does not change the margin chosen. Example: method 1 and Cod_Tributacao
                    ' 4 with client and branch in the same state gives the Simples margin, while
                    ' the same client in another state gets NR_MARGEM_SITUACAO_TRIBUTARIA.
                    If Nr_Metodo_Calculo_ST_Base = 1 Then
                        If Cod_Tributacao = 4 Then
                            If Ds_UF_Entidade = Ds_UF_Filial Then
                                st_Status.Text = "Aguarde... Pesquisando Margem ST Simples."
                                Application.DoEvents()
                                txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            Else
                                st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                                Application.DoEvents()
                                txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            End If
                        Else
                            st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                            Application.DoEvents()
                            txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                        End If
                    Else
                        If Cod_Tributacao = 4 Then
                            If Ds_UF_Entidade = Ds_UF_Filial Then
                                st_Status.Text = "Aguarde... Pesquisando Margem ST Simples."
                                Application.DoEvents()
                                txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            Else
                                st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                                Application.DoEvents()
                                txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            End If
                        Else
                            st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                            Application.DoEvents()
                            txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                        End If
                    End If
                Else
                    st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                    Application.DoEvents()
                    ' Per-state margin keyed by product and client state. Apostrophes in the state
                    ' are doubled so the SQL literal stays intact.
                    txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "SEL_MATERIAIS_MARGEM_ST_ESTADOS", "CD_MATERIAL = " & txt_Produto.Text & " AND DS_UF = '" & Replace(Ds_UF_Entidade, "'", "''") & "'", "", "")
                End If
            End If

            Formata_Campos()

            ' A user code of 0 skips this step and keeps the enable states set above. Otherwise
            ' the two flags decide, and they can even re-enable a rate box that the CME had locked
            ' at 0.
            If Variaveis.Codigo_Usuario <> 0 Then
                If X_Altera_CME = True Then
                    lkb_CME.Enabled = True
                Else
                    lkb_CME.Enabled = False
                End If
                If X_Altera_CME = True Then
                    txt_CME.Enabled = True
                Else
                    txt_CME.Enabled = False
                End If
                If X_Altera_CME = True Then
                    btn_CME.Enabled = True
                Else
                    btn_CME.Enabled = False
                End If
                If X_Altera_ICMS = True Then
                    txt_Aliquota_ICMS.Enabled = True
                Else
                    txt_Aliquota_ICMS.Enabled = False
                End If
                If X_Altera_ICMS = True Then
                    lab_Aliquota_ICMS.Enabled = True
                Else
                    lab_Aliquota_ICMS.Enabled = False
                End If
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The error report carries the method name and the form name. The status bar keeps the
            ' last step reached, not Pronto.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the current item's margin in money against a minimum and returns True when the sale
    ''' may stand. The product's own minimum wins, and the subgroup's minimum is used only when the
    ''' product's minimum is not above 0. Returns True without checking when the product or the CME
    ''' is not numeric or the grid is empty. Returns False after clearing the item when the margin
    ''' is short and no authorization is given. After an exception the function ends without a
    ''' Return and yields False.
    ''' </summary>
    Private Function Get_Margem_Minima() As Boolean
        Try

            If Not IsNumeric(txt_Produto.Text) Then
                Return True
            End If

            If Not IsNumeric(txt_CME.Text) Then
                Return True
            End If

            ' An empty grid means there is no item to check yet.
            If dgv_Detalhamento.RowCount = 0 Then
                Return True
            End If

            st_Status.Text = "Aguarde... Verificando se Produto usa Margem Mínima de Venda."
            Application.DoEvents()

            Dim X_Produto As Boolean
            X_Produto = False
            ' Held as a string and compared numerically. It stays 0 when the product has no
            ' extra-data row, so X_Produto remains False.
            Dim VL_Minimo As String = 0

            Dim rcdVerificaMargemVenda_Aux As New ADODB.Recordset
            With rcdVerificaMargemVenda_Aux
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Ds_SQL As String
                Ds_SQL = "SELECT VL_MARGEM_MINIMA FROM DBO.TBL_MATERIAIS_DADOS_ADICIONAIS WHERE CD_MATERIAL = " & txt_Produto.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rcdVerificaMargemVenda_Aux, Ds_SQL)
                Ds_SQL = String.Empty
                If .RecordCount > 0 Then
                    VL_Minimo = .Fields("VL_MARGEM_MINIMA").Value
                    If VL_Minimo > 0 Then
                        X_Produto = True
                    End If
                End If

                .Close()

            End With
            rcdVerificaMargemVenda_Aux = Nothing

            st_Status.Text = "Aguarde... Pesquisando SubGrupo do Material Atual."
            Application.DoEvents()

            Dim CD_SubGrupo As String
            ' The subgroup is read even when the product rule will apply. Val turns a missing or
            ' non-numeric code into 0 for the query below.
            CD_SubGrupo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

            st_Status.Text = "Aguarde... Verificando se SubGrupo Produto usa Margem Mínima de Venda."
            Application.DoEvents()

            Dim X_SubGrupo As Boolean
            X_SubGrupo = False
            Dim VL_SubGrupo As String = 0

            Dim rcdVerificaSubGrupoMargemVenda_Aux As New ADODB.Recordset
            With rcdVerificaSubGrupoMargemVenda_Aux
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Ds_SQL As String
                Ds_SQL = "SELECT VL_MARGEM_MINIMA FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Val(CD_SubGrupo)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rcdVerificaSubGrupoMargemVenda_Aux, Ds_SQL)
                Ds_SQL = String.Empty
                If .RecordCount > 0 Then
                    VL_SubGrupo = .Fields("VL_MARGEM_MINIMA").Value
                    If VL_SubGrupo > 0 Then
                        X_SubGrupo = True
                    End If
                End If

                .Close()

            End With
            rcdVerificaSubGrupoMargemVenda_Aux = Nothing

            ' The product rule takes precedence, and the subgroup branch below runs only when
            ' X_Produto is False.
            If X_Produto = True Then
                Dim Vl_Custo_Medio As String = ""
                Dim rcdPesquisa_Desconto_Aux As New ADODB.Recordset
                With rcdPesquisa_Desconto_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Ds_SQL As String
                    ' Sums the saved item's ICMS, PIS, COFINS, commission and freight as the
                    ' deductions. With no saved row for this lancamento and item, the check is
                    ' skipped and True is returned.
                    Ds_SQL = "SELECT VL_ICMS +  VL_PIS +  VL_COFINS +  VL_COMISSAO +  VL_FRETE AS VL_DESCONTOS FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & " AND CD_ITEM = " & CLng(ed_Item.Text)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rcdPesquisa_Desconto_Aux, Ds_SQL)
                    Ds_SQL = String.Empty
                    If .RecordCount > 0 Then

                        Vl_Custo_Medio = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "VL_CUSTO_MEDIO", "SEL_MATERIAIS_PESQUISA", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                        ' A missing or non-numeric average cost counts as 0, which makes the
                        ' margin larger.
                        If Not IsNumeric(Vl_Custo_Medio) Then Vl_Custo_Medio = 0

                        Dim Vl_Margem As String
                        ' Margin is the price minus the average cost minus the deductions, as an
                        ' amount. Example: price 100, cost 60 and deductions 25 give 15. A minimum
                        ' of 20 blocks the sale, and a minimum of 15 or less lets it pass.
                        Vl_Margem = txt_VlUnitario.Text - Vl_Custo_Medio - CDbl(.Fields("VL_DESCONTOS").Value)

                        Dim Vl_Margem_Percentual As String
                        Vl_Margem_Percentual = Vl_Margem / txt_VlUnitario.Text * 100
                        ' Only the money margin decides, and the minimum is read as an amount.
                        If CDbl(Vl_Margem) < CDbl(VL_Minimo) Then
                            MsgBox("Valor de Venda não Pode ser Inferior a Margem Mínima de Venda do Produto.Verifique as Configurações do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            If MsgBox("DESEJA AUTORIZAR VENDA DESTE PRODUTO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                                frm_Chamou = Me.Name & "_Valor_Margem"
                                ' frm_Chamou tags the request for the authorization form.
                                ' X_Autorizou_Credito is checked right after the call, and True
                                ' keeps the item and ends the check.
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito = True Then
                                    .Close()
                                    Return True
                                End If
                            End If

                            ' Declined or not authorized: when the item has an ID, its commission
                            ' rows are deleted first and then the item row. Linha_Atual is then
                            ' stepped back one before Atualiza_Item.
                            If IsNumeric(lbl_ID.Text) Then
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & " AND CD_ITEM_VENDA = " & CLng(ed_Item.Text))
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                                Linha_Atual = Linha_Atual - 1
                                Atualiza_Item()

                            End If

                            ' Totals reload and the form returns to the entry state whether or not
                            ' a row was deleted. The ID is cleared so the item no longer counts as
                            ' saved.
                            Carrega_Totais_Itens()
                            lbl_ID.Text = ""
                            Controla_Botoes(1)

                            If txt_Produto.Enabled = True Then
                                txt_Produto.Focus()
                            End If

                            .Close()
                            Return False

                        End If
                    End If
                    .Close()
                End With
                rcdPesquisa_Desconto_Aux = Nothing

            Else

                ' Same check as above against the subgroup's minimum, with the same deletion when
                ' the sale is refused.
                If X_SubGrupo = True Then
                    Dim Vl_Custo_Medio As String = ""
                    Dim rcdPesquisa_Desconto_Aux As New ADODB.Recordset
                    With rcdPesquisa_Desconto_Aux
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Dim Ds_SQL As String
                        Ds_SQL = "SELECT VL_ICMS +  VL_PIS +  VL_COFINS +  VL_COMISSAO +  VL_FRETE AS VL_DESCONTOS FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & " AND CD_ITEM = " & CLng(ed_Item.Text)
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rcdPesquisa_Desconto_Aux, Ds_SQL)
                        Ds_SQL = String.Empty
                        If .RecordCount > 0 Then
                            Vl_Custo_Medio = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "VL_CUSTO_MEDIO", "SEL_MATERIAIS_PESQUISA", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            If Not IsNumeric(Vl_Custo_Medio) Then Vl_Custo_Medio = 0
                            Dim Vl_Margem As String
                            Vl_Margem = txt_VlUnitario.Text - Vl_Custo_Medio - CDbl(.Fields("VL_DESCONTOS").Value)
                            Dim Vl_Margem_Percentual As String
                            Vl_Margem_Percentual = Vl_Margem / txt_VlUnitario.Text * 100

                            ' Compared against VL_SubGrupo rather than VL_Minimo, while the
                            ' message still names the product's minimum.
                            If CDbl(Vl_Margem) < CDbl(VL_SubGrupo) Then
                                MsgBox("Valor de Venda não Pode ser Inferior a Margem Mínima de Venda do Produto.Verifique as Configurações do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                If MsgBox("DESEJA AUTORIZAR VENDA DESTE PRODUTO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                                    frm_Chamou = Me.Name & "_Valor_Margem"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If X_Autorizou_Credito = True Then
                                        .Close()
                                        Return True
                                    End If
                                End If

                                If IsNumeric(lbl_ID.Text) Then
                                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & " AND CD_ITEM_VENDA = " & CLng(ed_Item.Text))
                                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                                    Linha_Atual = Linha_Atual - 1
                                    Atualiza_Item()

                                End If

                                Carrega_Totais_Itens()
                                lbl_ID.Text = ""
                                Controla_Botoes(1)

                                If txt_Produto.Enabled = True Then
                                    txt_Produto.Focus()
                                End If

                                .Close()
                                Return False

                            End If

                        End If
                        .Close()
                    End With
                    rcdPesquisa_Desconto_Aux = Nothing
                End If
            End If

            st_Status.Text = "Pronto."
            Return True
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns False when a subgroup sales rule forbids Cod_Material alongside any material already
    ''' in the grid, and True otherwise. The guards test txt_Produto and txt_CME, while the queries
    ''' use Cod_Material and Cod_CME. After an exception the function ends without a Return and
    ''' yields False.
    ''' </summary>
    Private Function Verifica_Regra_Venda(ByVal Cod_Material As Integer, ByVal Cod_CME As Integer) As Boolean

        Dim Ds_SQL As String
        Dim CD_Subgrupo As String
        Dim CD_Subgrupo_Item As String
        Dim Nr_Contador As Integer


        Try
            If Not IsNumeric(txt_Produto.Text) Then
                Return True
            End If

            If Not IsNumeric(txt_CME.Text) Then
                Return True
            End If

            If dgv_Detalhamento.RowCount = 0 Then
                Return True
            End If

            st_Status.Text = "Aguarde... Verificando se Natureza usa Regra de Venda."
            Application.DoEvents()

            ' Rules are checked only when the CME row has X_REGRA_VENDA_SUBGRUPO set. Otherwise
            ' the method goes straight to True.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_REGRA_VENDA_SUBGRUPO", "TBL_CME", "CD_CME = " & Cod_CME, "", "") = False Then
            Else

                st_Status.Text = "Aguarde... Pesquisando se Usa Regra de Venda no SubGrupo."
                Application.DoEvents()

                '** Pesquisa as Variáveis Existentes 
                Dim rcdPesquisa_Regras_Venda_Aux As New ADODB.Recordset
                With rcdPesquisa_Regras_Venda_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Ds_SQL = ""

                    st_Status.Text = "Aguarde... Pesquisando SubGrupo do Material Atual."
                    Application.DoEvents()
                    CD_Subgrupo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Material, "", "")
                    ' A material without a numeric subgroup cannot match any rule, so it passes.
                    If Not IsNumeric(CD_Subgrupo) Then
                        st_Status.Text = "Pronto."
                        Return True
                    End If

                    ' Every grid row is compared, and rows whose material has no numeric subgroup
                    ' are skipped.
                    For Nr_Contador = 0 To dgv_Detalhamento.RowCount - 1

                        st_Status.Text = "Aguarde... Pesquisando SubGrupo dos Outros Materiais."
                        Application.DoEvents()
                        CD_Subgrupo_Item = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & dgv_Detalhamento.Rows(Nr_Contador).Cells("CD_MATERIAL").Value, "", "")
                        If Not IsNumeric(CD_Subgrupo_Item) Then Continue For

                        st_Status.Text = "Aguarde... Pesquisando Regras do SubGrupo."
                        Application.DoEvents()

                        ' AND binds tighter than OR, so a rule matches in either order: subgroups
                        ' 5 and 8 are blocked by a row stored as 5/8 or as 8/5. When a grid row
                        ' shares the current material's subgroup, both halves of the query look
                        ' for a rule pairing that subgroup with itself.
                        Ds_SQL = "SELECT * FROM DBO.TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA WHERE CD_SUBGRUPO_ITEM = " & CD_Subgrupo & " AND CD_SUBGRUPO = " & CD_Subgrupo_Item &
                                         " OR CD_SUBGRUPO_ITEM = " & CD_Subgrupo_Item & " AND CD_SUBGRUPO = " & CD_Subgrupo
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rcdPesquisa_Regras_Venda_Aux, Ds_SQL)
                        Ds_SQL = String.Empty

                        ' The first matching rule stops the loop with a message and returns False.
                        If .RecordCount > 0 Then

                            MsgBox("O Material Atual não pode ser Vendido/Transportado de Acordo com a Regra de Venda do SubGrupo do Material.", MsgBoxStyle.Critical, My.Application.Info.Title)

                            .Close()
                            rcdPesquisa_Regras_Venda_Aux = Nothing

                            Return False
                        Else
                            ' The recordset is closed after each row so that Abrir_RecordSet can
                            ' open it again for the next one.
                            .Close()
                        End If

                    Next

                End With
                rcdPesquisa_Regras_Venda_Aux = Nothing

            End If

            st_Status.Text = "Pronto."
            Return True
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Name, Nothing)
        End Try
    End Function

End Class
