' Fills and refreshes the item-entry form of an incoming invoice, reading header data from
' frm_NotaFiscal_Entrada and item totals from the database through ADODB recordsets.
' Carrega_Dados_Cabecalho copies the parent form's header fields and sets the product/service
' mode. Novo clears the form for a new item and keeps the current CME code. Verifica_Frete reports
' whether the header has any positive freight-related amount. Carrega_Totais_Itens reloads one
' item's stored values into the total fields, then refreshes the grid and field formatting.
Imports ADODB

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 0 is the interactive path, which checks button state and may offer to save first.
    ''' Comando 2 first closes the open items recordset. Other values skip both steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Dim Id_Cme As Long
        Try

            ' Items cannot be added when the parent status is 2 or 99. A non-numeric status makes
            ' CDbl throw, and the error goes to the Catch.
            If CDbl(frm_NotaFiscal_Entrada.ed_Status.Text) = 2 Or CDbl(frm_NotaFiscal_Entrada.ed_Status.Text) = 99 Then Exit Sub

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Edit button is taken as an edit in progress, so the user is asked
                ' whether to save before the form is cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If
            ' State 1 is adStateOpen, so the recordset is closed only when it is actually open.
            If Comando = 2 Then If TbNFEntradaItens.State = 1 Then TbNFEntradaItens.Close()
            ' The CME code and its label are captured before the reset calls below and restored
            ' afterwards. Id_Cme stays 0 when the text is not numeric, so nothing is restored in
            ' that case.
            If IsNumeric(txt_CME.Text) Then Id_Cme = CLng(txt_CME.Text)
            Dim MsgL_CME As String = lbl_CME.Text
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            Linha_Atual = 0
            If Id_Cme > 0 Then txt_CME.Text = Id_Cme
            lbl_CME.Text = MsgL_CME
            ' Calling the Validating handler directly with a fresh CancelEventArgs runs the CME
            ' lookup again for the restored code. It does not wait for a focus change.
            If IsNumeric(txt_CME.Text) Then
                Dim e As New System.ComponentModel.CancelEventArgs
                txt_CME_Validating(Me, e)
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The current method's name is added to the message so the error handler can show
            ' where the error happened.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the header amounts in order and returns True at the first one above zero. For
    ''' example, with freight, other and insurance at 0 and discount at 5, the result is True. Zero
    ''' or negative amounts do not count.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean

        Try
            ' Setting False first means that when a CDbl conversion throws, the function still
            ' returns False after the error is reported.
            Verifica_Frete = False

            If CDbl(frm_NotaFiscal_Entrada.txt_VlFrete_Conhecimento.Text) > 0 Then
                Verifica_Frete = True
            ElseIf CDbl(frm_NotaFiscal_Entrada.txt_VlFrete_NF.Text) > 0 Then
                Verifica_Frete = True
            ElseIf CDbl(frm_NotaFiscal_Entrada.txt_VlOutras.Text) > 0 Then
                Verifica_Frete = True
            ElseIf CDbl(frm_NotaFiscal_Entrada.txt_VlSeguro.Text) > 0 Then
                Verifica_Frete = True
            ElseIf CDbl(frm_NotaFiscal_Entrada.txt_VlDesconto.Text) > 0 Then
                Verifica_Frete = True
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Must run before values that rely on Vl_Ultima_Cotacao, the UF fields or notaFiscalServico,
    ''' because this is where they are filled.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Entrada.Text = frm_NotaFiscal_Entrada.lbl_Cod.Text
            ed_Fornecedor.Text = frm_NotaFiscal_Entrada.txt_Fornecedor.Text
            lbl_Fornecedor.Text = frm_NotaFiscal_Entrada.lbl_Fornecedor.Text
            ed_Documento.Text = frm_NotaFiscal_Entrada.txt_Documento.Text
            ed_Especie.Text = frm_NotaFiscal_Entrada.txt_Especie.Text
            ed_DtEntrada.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
            ed_Usuario.Text = frm_NotaFiscal_Entrada.lbl_Usuario.Text
            Vl_Ultima_Cotacao = frm_NotaFiscal_Entrada.txt_VlCotacao.Text
            Ds_UF_Filial = frm_Principal.st_UF.Text
            ' The entity's UF is the last two characters of the supplier label. For example, "...
            ' - SP" gives "SP".
            Ds_UF_Entidade = Microsoft.VisualBasic.Right(frm_NotaFiscal_Entrada.lbl_Fornecedor.Text, 2)

            Dim notaFiscalEspecie = frm_NotaFiscal_Entrada.txt_Especie.Text
            ' Service mode applies only when the species text is exactly "NFS" or "NFSE". Any
            ' other species, including an empty one, selects product mode.
            notaFiscalServico = notaFiscalEspecie = "NFS" OrElse notaFiscalEspecie = "NFSE"

            If notaFiscalServico Then
                lkb_Produto.Text = "Serviço"
            Else
                lkb_Produto.Text = "Produto"
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()
        Dim SQL As String

        Try

            ' Without a numeric item code, no query runs and the totals keep their old values. The
            ' grid and formatting are still refreshed below.
            If IsNumeric(ed_Item.Text) Then

                st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
                Application.DoEvents()
                With TbNFEntrada_Total
                    ' The shared recordset is closed if it is open, so that Abrir_RecordSet can
                    ' reopen it with the new query.
                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                    ' Grouping by the item and every value column gives one row for each distinct
                    ' set of values, and COUNT(*) gives that row's quantity. Val returns 0 for a
                    ' non-numeric entry code.
                    SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, CD_ITEM, VL_PIS, VL_COFINS, VL_TOTAL AS VL_PRODUTOS, VL_BASE_ICMS, " & _
                            "VL_BASE_ICMS_SUBST, VL_ICMS, VL_IPI, VL_ICMS_SUBST, VL_OUTROS, VL_DESCONTO, VL_FUNRURAL, " & _
                            "VL_CUSTO_FINAL, VL_CUSTO_OPERACAO, VL_FRETEAP_PIS, VL_FRETEAP_COFINS, VL_FRETEAP_ICMS, VL_FCP_ICMS, VL_FCP_ST, " & _
                            "ISNULL(VL_ICMS_MONO,0) AS VL_ICMS_MONO, VL_FUST, VL_FUNTTEL, VL_BASE_CBS," &
                            "VL_IBS_MUNICIPAL, VL_IBS_ESTADUAL, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO,VL_TOTAL " & _
                            "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM  = " & ed_Item.Text & ") " & _
                            "GROUP BY CD_ITEM, VL_PIS, VL_COFINS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_IPI, VL_ICMS_SUBST, VL_OUTROS, VL_DESCONTO, " & _
                            "VL_FUNRURAL, VL_CUSTO_FINAL, VL_CUSTO_OPERACAO, VL_FRETEAP_PIS, VL_FRETEAP_COFINS, VL_FRETEAP_ICMS, VL_FCP_ICMS, VL_FCP_ST," & _
                            "VL_ICMS_MONO, VL_FUST, VL_FUNTTEL, VL_BASE_CBS, VL_IBS_MUNICIPAL, VL_IBS_ESTADUAL, VL_CBS, " & _
                            "VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_TOTAL"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNFEntrada_Total, SQL)
                    SQL = String.Empty
                    ' Only the first returned row is read into the total fields.
                    If .RecordCount > 0 Then
                        ' Requery runs the same query again before the fields are read, so the
                        ' values come from a fresh fetch.
                        .Requery()
                        ' These columns are assigned without a DBNull check, unlike the FCP,
                        ' IBS/CBS, selective-tax and total columns below, which fall back to 0.
                        ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                        ed_TotalVlBase_ICMS.Text = .Fields("Vl_BASE_ICMS").Value
                        ed_TotalVlBase_ICMSSubst.Text = .Fields("Vl_BASE_ICMS_SUBST").Value
                        ed_TotalVl_ICMS.Text = .Fields("VL_ICMS").Value
                        ed_TotalVl_ICMS_Mono.Text = .Fields("VL_ICMS_MONO").Value
                        ed_TotalVl_ICMSSubst.Text = .Fields("VL_ICMS_SUBST").Value
                        ed_TotalVl_IPI.Text = .Fields("Vl_IPI").Value
                        ed_TotalVl_Funrural.Text = .Fields("Vl_FUNRURAL").Value
                        ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
                        ed_TotalVl_PIS.Text = .Fields("VL_PIS").Value
                        ed_TotalVl_Cofins.Text = .Fields("VL_COFINS").Value
                        ed_TotalVl_Custo_Operacao.Text = .Fields("VL_CUSTO_OPERACAO").Value
                        ed_TotalVl_Custo_Final.Text = .Fields("VL_CUSTO_FINAL").Value
                        ed_VlPIS_Frete.Text = .Fields("VL_FRETEAP_PIS").Value
                        ed_VlCofins_Frete.Text = .Fields("VL_FRETEAP_COFINS").Value
                        ed_VlICMS_Frete.Text = .Fields("VL_FRETEAP_ICMS").Value
                        ed_VlFcp.Text = If(Not IsDBNull(.Fields("VL_FCP_ICMS").Value), .Fields("VL_FCP_ICMS").Value, 0)
                        ed_VlFcpSt.Text = If(Not IsDBNull(.Fields("VL_FCP_ST").Value), .Fields("VL_FCP_ST").Value, 0)
                        ed_TotalVlFUST.Text = .Fields("VL_FUST").Value
                        ed_TotalVlFunttel.Text = .Fields("VL_FUNTTEL").Value
                        ed_ValorBaseIbsCbs.Text = If(Not IsDBNull(.Fields("VL_BASE_CBS").Value), .Fields("VL_BASE_CBS").Value, 0)
                        ed_ValorIbsMunicipal.Text = If(Not IsDBNull(.Fields("VL_IBS_MUNICIPAL").Value), .Fields("VL_IBS_MUNICIPAL").Value, 0)
                        ed_ValorIbsEstadual.Text = If(Not IsDBNull(.Fields("VL_IBS_ESTADUAL").Value), .Fields("VL_IBS_ESTADUAL").Value, 0)
                        ed_ValorCbs.Text = If(Not IsDBNull(.Fields("VL_CBS").Value), .Fields("VL_CBS").Value, 0)
                        ed_ValorBaseImpostoSeletivo.Text = If(Not IsDBNull(.Fields("VL_BASE_IMPOSTO_SELETIVO").Value), .Fields("VL_BASE_IMPOSTO_SELETIVO").Value, 0)
                        ed_ValorImpostoSeletivo.Text = If(Not IsDBNull(.Fields("VL_IMPOSTO_SELETIVO").Value), .Fields("VL_IMPOSTO_SELETIVO").Value, 0)
                        ed_TotalVl_Total.Text = If(Not IsDBNull(.Fields("VL_TOTAL").Value), .Fields("VL_TOTAL").Value, 0)
                    End If
                End With
            End If
            ' These refresh steps run whether or not totals were loaded, so the grid and field
            ' formats always match the current state.
            Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub

End Class
