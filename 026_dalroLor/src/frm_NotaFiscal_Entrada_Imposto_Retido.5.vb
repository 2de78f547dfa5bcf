' Loads and shows the retained-tax data (INSS, ISSQN, IRRF, PIS, COFINS, CSLL) of one item of a
' purchase entry, and keeps this form in step with the parent entry form frm_NotaFiscal_Entrada.
' Localizar reads one row for the parent entry code and Codigo_Pesquisado into the fields, then
' calls Carrega_Dados_Cabecalho and Carrega_Totais_Itens. Novo resets the form for a new item but
' keeps the current nature (CME). Two recordsets hold shared state: TbNFEntradaItens holds the
' current item row, and TbNFEntrada_Total holds the per-entry sums. Each method sends any
' exception, with its own method name, to Trata_Erros.
Imports ADODB

Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits Form

    Private Sub Localizar()
        Try

            ' Codigo_Pesquisado holds the item code to look up; zero means no item was picked, so
            ' the form stays as it is.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbNFEntradaItens
                ' A State of 1 is ADO's open state; closing first lets the same recordset object
                ' be reopened with a new query.
                If .State = 1 Then .Close()
                ' The row is keyed on the parent form's entry code and the searched item code,
                ' e.g. entry 120 and item 3 give "WHERE (CD_ENTRADA = 120) AND (CD_ITEM = 3)";
                ' CLng throws on a non-numeric lbl_Cod, which the Catch handles.
                Dim Campos As String = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE (CD_ENTRADA = " & CLng(frm_NotaFiscal_Entrada.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Campos, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Assigning Nothing to the numeric variable makes it 0, so a later call with no
                ' new search leaves at the first check.
                Codigo_Pesquisado = Nothing
                Campos = String.Empty

                ' When no row matches, the header is still copied and the buttons set, but no item
                ' field is filled; this branch calls Loading_Fim before leaving.
                If .RecordCount <= 0 Then
                    Carrega_Dados_Cabecalho()
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' Each value is copied only when it is numeric, so a NULL column leaves the
                ' control with whatever it already held.
                If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = .Fields("CD_ID").Value

                If IsNumeric(.Fields("CD_ITEM").Value) = True Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_NATUREZA").Value) = True Then
                    txt_CME.Text = .Fields("CD_NATUREZA").Value
                End If

                If IsNumeric(.Fields("VL_BASE_CALCULO_INSS").Value) Then txt_VlBase_INSS.Text = .Fields("VL_BASE_CALCULO_INSS").Value
                If IsNumeric(.Fields("AL_INSS").Value) Then txt_Aliquota_INSS.Text = .Fields("AL_INSS").Value
                If IsNumeric(.Fields("VL_INSS").Value) Then txt_VlINSS.Text = .Fields("VL_INSS").Value

                If IsNumeric(.Fields("VL_BASE_CALCULO_ISSQN").Value) Then txt_VlBase_ISSQN.Text = .Fields("VL_BASE_CALCULO_ISSQN").Value
                If IsNumeric(.Fields("AL_ISSQN").Value) Then txt_Aliquota_ISSQN.Text = .Fields("AL_ISSQN").Value
                If IsNumeric(.Fields("VL_ISSQN").Value) Then txt_VlISSQN.Text = .Fields("VL_ISSQN").Value

                If IsNumeric(.Fields("VL_BASE_CALCULO_IRRF").Value) Then txt_VlBase_IRRF.Text = .Fields("VL_BASE_CALCULO_IRRF").Value
                If IsNumeric(.Fields("AL_IRRF").Value) Then txt_Aliquota_IRRF.Text = .Fields("AL_IRRF").Value
                If IsNumeric(.Fields("VL_IRRF").Value) Then txt_VlIRRF.Text = .Fields("VL_IRRF").Value

                If IsNumeric(.Fields("VL_BASE_CALCULO_PIS").Value) Then txt_VlBase_PIS.Text = .Fields("VL_BASE_CALCULO_PIS").Value
                If IsNumeric(.Fields("AL_PIS").Value) Then txt_Aliquota_PIS.Text = .Fields("AL_PIS").Value
                If IsNumeric(.Fields("VL_PIS").Value) Then txt_VlPIS.Text = .Fields("VL_PIS").Value


                If IsNumeric(.Fields("VL_BASE_CALCULO_COFINS").Value) Then txt_VlBase_Cofins.Text = .Fields("VL_BASE_CALCULO_COFINS").Value
                If IsNumeric(.Fields("AL_COFINS").Value) Then txt_Aliquota_Cofins.Text = .Fields("AL_COFINS").Value
                If IsNumeric(.Fields("VL_COFINS").Value) Then txt_VlCofins.Text = .Fields("VL_COFINS").Value

                If IsNumeric(.Fields("VL_BASE_CALCULO_CSLL").Value) Then txt_VlBase_CSLL.Text = .Fields("VL_BASE_CALCULO_CSLL").Value
                If IsNumeric(.Fields("AL_CSLL").Value) Then txt_Aliquota_CSLL.Text = .Fields("AL_CSLL").Value
                If IsNumeric(.Fields("VL_CSLL").Value) Then txt_VlCSLL.Text = .Fields("VL_CSLL").Value

                If IsNumeric(.Fields("VL_CONTABIL").Value) Then txt_VlContabil.Text = .Fields("VL_CONTABIL").Value
                If IsNumeric(.Fields("VL_TOTAL_PIS_COFINS_CSSL").Value) Then txt_VlTotal_PISCOFINS.Text = .Fields("VL_TOTAL_PIS_COFINS_CSSL").Value

                ' A retention purpose of 1 selects the first combo entry, and any other value
                ' selects the second.
                If .Fields("NR_FINALIDADE_RETENCAO").Value = 1 Then
                    cmb_PadraoArquivos.SelectedIndex = 0
                Else
                    cmb_PadraoArquivos.SelectedIndex = 1
                End If

                ' Only the code column is checked here; the matching variation column is assigned
                ' without a check of its own.
                If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_IRRF").Value) Then

                    txt_IRRF.Text = .Fields("CD_IMPOSTO_RETIDO_IRRF").Value
                    txt_Imposto_IRRF.Text = .Fields("NR_VARIACAO_IRRF").Value

                End If

                If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_PIS").Value) Then

                    txt_PIS.Text = .Fields("CD_IMPOSTO_RETIDO_PIS").Value
                    txt_Imposto_PIS.Text = .Fields("NR_VARIACAO_PIS").Value

                End If

                If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_COFINS").Value) Then

                    txt_Cofins.Text = .Fields("CD_IMPOSTO_RETIDO_COFINS").Value
                    txt_Imposto_Cofins.Text = .Fields("NR_VARIACAO_COFINS").Value

                End If

                If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_CSLL").Value) Then

                    txt_CSLL.Text = .Fields("CD_IMPOSTO_RETIDO_CSLL").Value
                    txt_Imposto_CSLL.Text = .Fields("NR_VARIACAO_CSLL").Value

                End If

                If IsNumeric(.Fields("CD_TABELA_CONTABIL").Value) Then txt_TabelaCTB.Text = .Fields("CD_TABELA_CONTABIL").Value
                ' Payment dates are copied only when IsDate accepts the value; otherwise the
                ' control keeps its previous text.
                If IsDate(.Fields("DT_PAGAMENTO_INSS").Value) Then txt_DtPagamento_INSS.Text = .Fields("DT_PAGAMENTO_INSS").Value
                If IsDate(.Fields("DT_PAGAMENTO_ISSQN").Value) Then txt_DtPagamento_ISSQN.Text = .Fields("DT_PAGAMENTO_ISSQN").Value
                If IsDate(.Fields("DT_PAGAMENTO_IRRF").Value) Then txt_DtPagamento_IRRF.Text = .Fields("DT_PAGAMENTO_IRRF").Value
                If IsDate(.Fields("DT_PAGAMENTO_PIS").Value) Then txt_DtPagamento_PIS.Text = .Fields("DT_PAGAMENTO_PIS").Value
                If IsDate(.Fields("DT_PAGAMENTO_COFINS").Value) Then txt_DtPagamento_COFINS.Text = .Fields("DT_PAGAMENTO_COFINS").Value
                If IsDate(.Fields("DT_PAGAMENTO_CSLL").Value) Then txt_DtPagamento_CSLL.Text = .Fields("DT_PAGAMENTO_CSLL").Value

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' This status text goes to the form's own status bar, while the start and end
                ' messages go to frm_Principal's.
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Text columns are checked with IsDBNull instead of IsNumeric or IsDate, so any
                ' non-null value is shown.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_NATUREZA").Value) = False Then lbl_CME.Text = .Fields("DS_NATUREZA").Value
                If IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) = False Then lbl_TabelaCTB.Text = .Fields("DS_TABELA_CONTABIL").Value
                If IsDBNull(.Fields("DT_EMISSAO").Value) = False Then ed_DataEmissao.Text = .Fields("DT_EMISSAO").Value

            End With

            ' After loading, txt_DescCampo takes the text of whichever control currently has
            ' focus.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' The header and totals are refreshed after the item fields; Carrega_Totais_Itens also
            ' reloads the grid and reformats the fields.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()


            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A Comando of 0 is the button path: it stops if btn_Novo is disabled, and when btn_Editar is
    ''' disabled it offers to save through Gravar(0). A Comando of 2 closes the item recordset
    ''' first.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try


            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then If TbNFEntradaItens.State = 1 Then TbNFEntradaItens.Close()

            ' The nature code and its description are kept aside before Type_Cast and
            ' Formata_Campos run, then put back, so the new item starts with the same CME.
            Dim Cod_Natureza As Long

            If IsNumeric(txt_CME.Text) Then Cod_Natureza = txt_CME.Text
            Dim NR_Natureza As String = lbl_CME.Text

            Call Type_Cast(Me)
            Formata_Campos()

            Call Controla_Botoes(1)

            ' Only a positive code is restored; a zero or non-numeric code leaves the field as
            ' Type_Cast left it.
            If Cod_Natureza > 0 Then

                txt_CME.Text = Cod_Natureza

            End If

            lbl_CME.Text = NR_Natureza

            ' The Validating handler is called directly with a fresh CancelEventArgs to repeat the
            ' CME lookup; its Cancel result is not read.
            If IsNumeric(txt_CME.Text) = True Then

                Dim e As New System.ComponentModel.CancelEventArgs
                Me.txt_CME_Validating(Me, e)

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every header field is copied from the parent entry form's controls, so that form must
    ''' already hold the entry being edited.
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
            ed_DataEmissao.Text = frm_NotaFiscal_Entrada.txt_DtEmissao.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()
        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            ' The totals query is built only while Source is empty; later calls only Requery it,
            ' so they keep the CD_ENTRADA taken from ed_Entrada on the first call.
            If TbNFEntrada_Total.Source = "" Then
                With TbNFEntrada_Total
                    If .State = 1 Then .Close()
                    ' COUNT and SUM are wrapped in ISNULL, so an entry with no retained items
                    ' yields 0 for the quantity and for every tax.
                    Dim Campos As String = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_INSS),0) AS VL_INSS, ISNULL(SUM(VL_ISSQN),0) AS VL_ISSQN, ISNULL(SUM(VL_IRRF),0) AS VL_IRRF, ISNULL(SUM(VL_PIS),0) AS VL_PIS, ISNULL(SUM(VL_COFINS),0) AS VL_COFINS, ISNULL(SUM(VL_CSLL),0)  AS VL_CSLL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE (CD_ENTRADA = " & CLng(ed_Entrada.Text) & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNFEntrada_Total, Campos)
                    Campos = String.Empty
                End With
            End If

            With TbNFEntrada_Total
                .Requery()

                ed_VlINSS.Text = .Fields("VL_INSS").Value
                ed_VlISSQN.Text = .Fields("VL_ISSQN").Value
                ed_VlIRRF.Text = .Fields("VL_IRRF").Value
                ed_VlPIS.Text = .Fields("VL_PIS").Value
                ed_VlCofins.Text = .Fields("VL_COFINS").Value
                ed_VlCSLL.Text = .Fields("Vl_CSLL").Value
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ' The total retention is the sum of the six tax totals, with the quantity left
                ' out; INSS 10, ISSQN 5, IRRF 1.5, PIS 0.65, COFINS 3 and CSLL 1 give 21.15.
                edTotalRetencoes.Text = CDec(ed_VlINSS.Text) + CDec(ed_VlISSQN.Text) + CDec(ed_VlIRRF.Text) + CDec(ed_VlPIS.Text) + CDec(ed_VlCofins.Text) + CDec(ed_VlCSLL.Text)

            End With

            ' The grid is reloaded and the fields reformatted after the totals, so the formatting
            ' also applies to the totals just set.
            Carrega_Grid_Itens()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
