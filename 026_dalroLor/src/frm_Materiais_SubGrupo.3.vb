' Saves the subgroup being edited on this form to TBL_MATERIAIS_SUBGRUPO through the ADO recordset
' TbSubGrupo, after checking the required fields with the main form's ErrorProvider. Gravar either
' adds a new row or edits the row the recordset is already on, depending on whether the code
' exists in the table. After saving, it writes the code and name back to the form named in
' frm_Detalhamento and closes, or reloads the record with Localizar and stays open. Any exception
' cancels the pending recordset edit before Trata_Erros reports it.
Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' With the save button disabled, the call returns at once and nothing is validated or
            ' written.
            If Not Me.btn_Salvar.Enabled Then Exit Sub
            ' The queued TAB keystroke is handled when DoEvents pumps messages below, moving focus
            ' off the active control before its value is read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigat" & ChrW(243) & "rios."
            Application.DoEvents()

            If Not (IsNumeric(Me.txt_Codigo.Text)) Then
                ' A blank or non-numeric code, for example "abc", is replaced here by
                ' Busca_MaxItem's value for CD_SUBGRUPO, so later steps always see a numeric code.
                Me.txt_Codigo.Text = Busca_MaxItem("CD_SUBGRUPO", "TBL_MATERIAIS_SUBGRUPO", "")
            End If

            ' Both required checks only flag their control on the shared ErrorProvider; the save
            ' is stopped by the single check that follows.
            If Trim(Me.txt_SubGrupo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_SubGrupo, "Nome do Sub-Grupo " & ChrW(233) & " Obrigat" & ChrW(243) & "rio.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(Me.txt_Grupo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Grupo, "Nome do Grupo " & ChrW(233) & " Obrigat" & ChrW(243) & "rio.", ErrorIconAlignment.MiddleLeft)
            End If

            ' When Verifica_ErrorProvider reports errors for this form, the save stops here,
            ' before the recordset is opened or changed, and focus is sent to a flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda n" & ChrW(227) & "o Foram V" & ChrW(225) & "lid" & ChrW(225) & "dos. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Grava" & ChrW(231) & ChrW(227) & "o."
            Application.DoEvents()

            'Start do processo de loading
            Call Loading_Inicia(False)

            With TbSubGrupo

                Dim xSQL As String = ""
                ' The recordset is opened only when it is closed, so an open recordset keeps its
                ' current row. Open's 2, 2 are ADO's dynamic cursor and pessimistic lock, which
                ' allow AddNew and in-place edits.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    xSQL = "SELECT * FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE (CD_SUBGRUPO = 0)"
                    .Open(xSQL, , 2, 2)
                    xSQL = String.Empty
                End If

                ' When the code already exists, the fields are written to the row the recordset is
                ' on, so it must already be on that subgroup. A code already taken by a subgroup
                ' other than the one the recordset is on is replaced by the next free code first.
                If (.BOF Or .EOF) OrElse CStr(.Fields("CD_SUBGRUPO").Value) <> Me.txt_Codigo.Text Then
                    ' Example: the recordset is on subgroup 5 and the box says 7, which already
                    ' exists, so 7 is swapped for Busca_MaxItem's value. If the box says 5, this
                    ' branch is skipped and row 5 is edited.
                    If Verifica_Existe(Me.txt_Codigo.Text, "TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO", 0) Then Me.txt_Codigo.Text = Busca_MaxItem("CD_SUBGRUPO", "TBL_MATERIAIS_SUBGRUPO", "")
                End If
                ' A code not yet in the table starts a new row, and only new rows get the creating
                ' user in CD_USUARIO. Otherwise the fields below overwrite the current row, and
                ' CD_USUARIOAT records the user who changed it.
                If Not Verifica_Existe(Me.txt_Codigo.Text, "TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO", 0) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' The code goes in as the form's text, and ADO converts it to the column's type
                ' when the row is written.
                .Fields("CD_SUBGRUPO").Value = Me.txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_SUBGRUPO").Value = Me.txt_SubGrupo.Text
                .Fields("CD_GRUPO").Value = Me.txt_Grupo.Text
                .Fields("DS_OBS").Value = Me.txt_OBS.Text
                ' CDbl throws on text it cannot convert, for example an empty box, which sends
                ' control to the Catch block and cancels the pending row.
                .Fields("VL_MARGEM_MINIMA").Value = CDbl(Me.txt_VlMargem_Minima.Text)
                .Fields("NR_LUCRO_ESTIMADO").Value = CDbl(Me.txt_Lucro_Estimado.Text)
                .Fields("NR_LUCRO_MINIMO_ESTIMADO").Value = CDbl(Me.txt_Lucro_Minimo_Estimado.Text)
                ' The combo's position is stored, not its text, so the order of its items fixes
                ' the stored X_ATIVO value; with nothing selected this is -1.
                .Fields("X_ATIVO").Value = Me.cmb_Ativo.SelectedIndex

                ' Each optional code that follows keeps the same rule: numeric text is stored as
                ' typed, and anything else, including blank, clears the column to NULL rather than
                ' leaving an old value.
                If IsNumeric(Me.txt_CME_DUF.Text) Then
                    .Fields("CD_CME_DUF").Value = Me.txt_CME_DUF.Text
                Else
                    .Fields("CD_CME_DUF").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_CME_FUF.Text) Then
                    .Fields("CD_CME_FUF").Value = Me.txt_CME_FUF.Text
                Else
                    .Fields("CD_CME_FUF").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Ctb.Text) Then
                    .Fields("CD_CONTA_CTB").Value = Me.txt_Conta_Ctb.Text
                Else
                    .Fields("CD_CONTA_CTB").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Ctb_APrazo.Text) Then
                    .Fields("CD_CONTA_CTB_APRAZO").Value = Me.txt_Conta_Ctb_APrazo.Text
                Else
                    .Fields("CD_CONTA_CTB_APRAZO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_ContaContabilDebito.Text) Then
                    .Fields("CD_CONTA_CONTABIL_DEBITO").Value = Me.txt_ContaContabilDebito.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_DEBITO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Gerencial_Saida.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_SAIDA").Value = Me.txt_Conta_Gerencial_Saida.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_SAIDA").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Gerencial_Entrada.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_ENTRADA").Value = Me.txt_Conta_Gerencial_Entrada.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_ENTRADA").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Centro_Custo_Venda.Text) Then
                    .Fields("CD_CENTRO_CUSTO_VENDA").Value = Me.txt_Centro_Custo_Venda.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_VENDA").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Centro_Custo_Venda_CMedio.Text) Then
                    .Fields("CD_CENTRO_CUSTO_VENDA_CUSTO_MEDIO").Value = Me.txt_Centro_Custo_Venda_CMedio.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_VENDA_CUSTO_MEDIO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Gerencial_Venda_CMedio.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_VENDA_CUSTO_MEDIO").Value = Me.txt_Conta_Gerencial_Venda_CMedio.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_VENDA_CUSTO_MEDIO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Centro_Custo_Compra.Text) Then
                    .Fields("CD_CENTRO_CUSTO_COMPRA").Value = Me.txt_Centro_Custo_Compra.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_COMPRA").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Grade_Tributaria.Text) Then
                    .Fields("CD_GRADE_TRIBUTARIA").Value = Me.txt_Grade_Tributaria.Text
                Else
                    .Fields("CD_GRADE_TRIBUTARIA").Value = DBNull.Value
                End If

                ' Text fields are tested on their trimmed value but stored untrimmed; a box
                ' holding only spaces becomes NULL.
                If Trim(Me.txt_Grupo_Embarque.Text) <> "" Then
                    .Fields("DS_GRUPO_EMBARQUE").Value = Me.txt_Grupo_Embarque.Text
                Else
                    .Fields("DS_GRUPO_EMBARQUE").Value = DBNull.Value
                End If

                If Trim(Me.txt_NrClasse_Risco.Text) <> "" Then
                    .Fields("NR_CLASSE_RISCO").Value = Me.txt_NrClasse_Risco.Text
                Else
                    .Fields("NR_CLASSE_RISCO").Value = DBNull.Value
                End If

                If Trim(Me.txt_NrONU.Text) <> "" Then
                    .Fields("NR_ONU").Value = Me.txt_NrONU.Text
                Else
                    .Fields("NR_ONU").Value = DBNull.Value
                End If

                If Trim(Me.txt_Classificacao.Text) <> "" Then
                    .Fields("DS_CLASSIFICACAO").Value = Me.txt_Classificacao.Text
                Else
                    .Fields("DS_CLASSIFICACAO").Value = DBNull.Value
                End If

                ' The retained-tax accounts and cost centres below follow the same numeric-or-NULL
                ' rule as the codes above.
                If IsNumeric(Me.txt_Conta_Gerencial_Pis_Retido.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value = Me.txt_Conta_Gerencial_Pis_Retido.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Gerencial_Cofins_Retido.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value = Me.txt_Conta_Gerencial_Cofins_Retido.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Gerencial_Irrf_Retido.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value = Me.txt_Conta_Gerencial_Irrf_Retido.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Gerencial_Inss_Retido.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value = Me.txt_Conta_Gerencial_Inss_Retido.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Gerencial_Csll_Retido.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value = Me.txt_Conta_Gerencial_Csll_Retido.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Conta_Gerencial_Iss_Retido.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value = Me.txt_Conta_Gerencial_Iss_Retido.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Centro_Custo_Pis_Retido.Text) Then
                    .Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value = Me.txt_Centro_Custo_Pis_Retido.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Centro_Custo_Cofins_Retido.Text) Then
                    .Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value = Me.txt_Centro_Custo_Cofins_Retido.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Centro_Custo_Irrf_Retido.Text) Then
                    .Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value = Me.txt_Centro_Custo_Irrf_Retido.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Centro_Custo_Inss_Retido.Text) Then
                    .Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value = Me.txt_Centro_Custo_Inss_Retido.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Centro_Custo_Csll_Retido.Text) Then
                    .Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value = Me.txt_Centro_Custo_Csll_Retido.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txt_Centro_Custo_Iss_Retido.Text) Then
                    .Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value = Me.txt_Centro_Custo_Iss_Retido.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txtCentroCustoVendaDevolucao.Text) Then
                    .Fields("CD_CENTRO_CUSTO_VENDA_DEVOLUCAO").Value = Me.txtCentroCustoVendaDevolucao.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_VENDA_DEVOLUCAO").Value = DBNull.Value
                End If

                If IsNumeric(Me.txtCentroCustoCompraDevolucao.Text) Then
                    .Fields("CD_CENTRO_CUSTO_COMPRA_DEVOLUCAO").Value = Me.txtCentroCustoCompraDevolucao.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_COMPRA_DEVOLUCAO").Value = DBNull.Value
                End If

                ' The update time comes from Busca_DataHora_Servidor rather than from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Update writes the new or edited row; until this call, CancelUpdate in the Catch
                ' block can still discard everything set above.
                .Update()
                ' The filter is built from the code read back from the saved row, for example
                ' "CD_SUBGRUPO = 7", and passed to GravarMD5 along with TBL_MATERIAIS.
                Call GravarMD5(String.Format("CD_SUBGRUPO = {0}", TbSubGrupo.Fields("CD_SUBGRUPO").Value), "TBL_MATERIAIS", "")
            End With

            frm_Principal.st_Status.Text = "Grava" & ChrW(231) & ChrW(227) & "o Conclu" & ChrW(237) & "da com Sucesso."

            ' A non-empty frm_Detalhamento names the form this one was opened from, and that form
            ' receives the saved code and description. A name not listed in the cases copies
            ' nothing, but the form still closes.
            If frm_Detalhamento <> "" Then
                Select Case frm_Detalhamento
                    Case "frm_Vendedor_Comissao"
                        frm_Vendedor_Comissao.txt_SubGrupo.Text = Me.txt_Codigo.Text
                        frm_Vendedor_Comissao.lbl_SubGrupo.Text = Me.txt_SubGrupo.Text
                    Case "frm_Importar_NFe_NotaFiscal_Entrada"
                        frm_Importar_NFe_NotaFiscal_Entrada.txt_SubGrupo.Text = Me.txt_Codigo.Text
                        frm_Importar_NFe_NotaFiscal_Entrada.lbl_SubGrupo.Text = Me.txt_SubGrupo.Text
                    Case "frm_Importar_NFe_Outras_Notas"
                        frm_Importar_NFe_Outras_Notas.txt_SubGrupo.Text = Me.txt_Codigo.Text
                        frm_Importar_NFe_Outras_Notas.lbl_SubGrupo.Text = Me.txt_SubGrupo.Text
                    Case "frm_Materiais"
                        frm_Materiais.txt_SubGrupo.Text = Me.txt_Codigo.Text
                        frm_Materiais.lbl_SubGrupo.Text = Me.txt_SubGrupo.Text
                End Select

                ' The code is converted with CLng and reloaded through Localizar before the form
                ' closes; this path exits here, so the status is left at the success message.
                Codigo_Pesquisado = CLng(txt_Codigo.Text)
                txt_DescCampo = ""
                Localizar()

                Me.Close()
                Exit Sub
            Else

                ' Opened on its own, the form stays open and reloads the just-saved code, so the
                ' fields show what was written.
                Codigo_Pesquisado = CLng(txt_Codigo.Text)
                Localizar()

            End If
            ' Reached only on the path that keeps the form open.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' CancelUpdate runs only on an open recordset and drops a pending AddNew or edit, so a
            ' later save does not start from a half-filled row.
            If TbSubGrupo.State <> ADODB.ObjectStateEnum.adStateClosed Then TbSubGrupo.CancelUpdate()
            ' The reported text joins the exception message with the current method's name, taken
            ' through reflection, and Trata_Erros also gets this form's name.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
