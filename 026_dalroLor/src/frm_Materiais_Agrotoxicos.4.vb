' Saves the agrochemical details shown on the form into TBL_MATERIAIS_AGROTOXICOS through the
' form's ADODB recordset TbSolicitacaoItens. Gravar stops if the save button is disabled or any
' field still has an ErrorProvider error, then formats the fields and either adds a new row or
' edits the row the recordset is on. It copies the form fields into the columns and calls Update.
' It then stores the material code in Variaveis.Codigo_Pesquisado and calls Localizar. On any
' exception it discards pending edits and reports through Procedures.Trata_Erros.
Imports ADODB

Partial Public Class frm_Materiais_Agrotoxicos
    Inherits System.Windows.Forms.Form

#Region "---------------------------"

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            'Trecho de Código que analisa a disponibilidade do botão Salvar
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Tabbing out of the focused control lets its pending edit be processed before the
            ' error check below reads the ErrorProvider.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Processes the queued TAB and repaints the status text before validation starts.
            Application.DoEvents()
            'Trecho de Código que analisa se os campos obrigatórios foram preenchidos
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                ' Moves focus to a control flagged by the ErrorProvider so the user can correct it
                ' before saving again.
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '-- Formata Campos
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            Dim Sql As String

            With TbSolicitacaoItens
                ' When the recordset is closed, it is opened with CD_MATERIAL = 0 as the filter,
                ' so it serves as a dynamic, pessimistically locked target for AddNew. When it is
                ' already open, the current row is edited in place.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * FROM DBO.TBL_MATERIAIS_AGROTOXICOS " & _
                          "WHERE (CD_MATERIAL = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' A non-numeric ed_Produto means insert. For example, an empty box adds a row and
                ' stamps the creating user, while "15" leaves the current row selected for update.
                If Not IsNumeric(ed_Produto.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                End If

                ' CD_MATERIAL and the last-change user are written on every save, whether
                ' inserting or updating.
                TbSolicitacaoItens("CD_MATERIAL").Value = ed_CodMaterial.Text
                TbSolicitacaoItens("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario

                TbSolicitacaoItens("DS_SUBCLASSIFICACAO").Value = txt_SubClassificacao.Text.Trim
                TbSolicitacaoItens("DS_CLASSE_TOXICOLOGICA").Value = txt_ClasseToxicologica.Text.Trim
                TbSolicitacaoItens("DS_PRINCIPIO_ATIVO").Value = txt_PrincipioAtivo.Text.Trim
                TbSolicitacaoItens("DS_CULTURA").Value = txt_Cultura.Text
                TbSolicitacaoItens("DS_DIAGNOSTICO").Value = txt_Diagnostico.Text
                TbSolicitacaoItens("DS_DOSAGEM").Value = txt_DescDosagem.Text
                TbSolicitacaoItens("DS_EPOCA_APLICAR").Value = txt_Epoca.Text
                TbSolicitacaoItens("DS_EQUIPAMENTO").Value = txt_Equipamento.Text
                TbSolicitacaoItens("DS_FITOXIDADE").Value = txt_Fitoxidade.Text
                TbSolicitacaoItens("DS_CARRENCIA").Value = txt_Carencia.Text

                TbSolicitacaoItens("DS_INGREDIENTE_ATIVO_LIVROS").Value = txt_Ingredientes.Text
                TbSolicitacaoItens("DS_FORMULACAO_LIVROS").Value = txt_Formulacao.Text
                TbSolicitacaoItens("DS_CLASSE_LIVROS").Value = txt_ClasseLivros.Text
                TbSolicitacaoItens("DS_CONCENTRACAO_LIVROS").Value = txt_Concentracao.Text

                TbSolicitacaoItens("DS_GRUPO_EMBALAGENS").Value = txt_Grupo_Embalagens.Text.Trim
                If IsNumeric(txt_Area.Text) Then
                    .Fields("NR_AREA_TRATAR").Value = Funcoes.ToDouble(txt_Area.Text, 0)
                Else
                    .Fields("NR_AREA_TRATAR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Certificado.Text) Then
                    .Fields("NR_CERTIFICADO").Value = txt_Certificado.Text
                Else
                    .Fields("NR_CERTIFICADO").Value = DBNull.Value
                End If

                If IsNumeric(txt_RegMinisterio.Text) Then
                    .Fields("NR_REGISTRO_MIN_AGRICULTURA").Value = txt_RegMinisterio.Text
                Else
                    .Fields("NR_REGISTRO_MIN_AGRICULTURA").Value = DBNull.Value
                End If

                If IsNumeric(txt_NrONU.Text) Then
                    .Fields("NR_NUMERO_ONU").Value = txt_NrONU.Text
                Else
                    .Fields("NR_NUMERO_ONU").Value = DBNull.Value
                End If

                If IsNumeric(txt_NrRisco.Text) Then
                    .Fields("NR_NUMERO_RISCO").Value = txt_NrRisco.Text
                Else
                    .Fields("NR_NUMERO_RISCO").Value = DBNull.Value
                End If

                ' These text columns are stored as NULL when the box is blank or holds only
                ' spaces, instead of as an empty string.
                If Trim(txt_CodCultura.Text) <> "" Then
                    .Fields("NR_CODIGO_CULTURA").Value = txt_CodCultura.Text
                Else
                    .Fields("NR_CODIGO_CULTURA").Value = DBNull.Value
                End If

                If Trim(txt_Calda_Agua.Text) <> "" Then    '9167 =alterado descrição do campo para o nome calda de água.
                    .Fields("DS_CALDA_AGUA").Value = txt_Calda_Agua.Text
                Else
                    .Fields("DS_CALDA_AGUA").Value = DBNull.Value
                End If

                If Trim(txt_mip_mep.Text) <> "" Then
                    .Fields("DS_MIP_MEP").Value = txt_mip_mep.Text
                Else
                    .Fields("DS_MIP_MEP").Value = DBNull.Value
                End If

                ' CDbl raises an error when txt_NrDosagem is not numeric. Control then jumps to
                ' the Catch block, and the pending row is cancelled there.
                TbSolicitacaoItens("NR_DOSAGEM_PRODUTO").Value = CDbl(txt_NrDosagem.Text)
                TbSolicitacaoItens("DS_ORIENTACOES_MAJEO").Value = txt_Orientacoes_Manejo.Text

                ' The update timestamp is taken from the server clock, not from the local machine.
                TbSolicitacaoItens("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                TbSolicitacaoItens("DS_OBSERVACOES").Value = txtObservacoes.Text

                '' revisão 183
                If IsNumeric(txtCodigoAreaTratar.Text) AndAlso CDbl(txtCodigoAreaTratar.Text) > 0 Then
                    ' The SIGA codes are written only when they are numeric and above zero.
                    ' Otherwise the column is left untouched, so an update keeps its previous
                    ' value, unlike CD_DOSAGEM below, which is set to NULL.
                    TbSolicitacaoItens("CD_AREA_TRATAR_SIGA").Value = txtCodigoAreaTratar.Text
                End If

                If IsNumeric(txtCodigoCultura.Text) AndAlso CDbl(txtCodigoCultura.Text) > 0 Then
                    TbSolicitacaoItens("CD_CULTURA_SIGA").Value = txtCodigoCultura.Text
                End If

                If IsNumeric(txtCodigoDiagnostico.Text) AndAlso CDbl(txtCodigoDiagnostico.Text) > 0 Then
                    TbSolicitacaoItens("CD_DIAGNOSTICO_SIGA").Value = txtCodigoDiagnostico.Text
                End If

                If IsNumeric(txtAgrotoxicoCidasc.Text) Then
                    ' Any numeric text is accepted here, including 0 or a negative value.
                    TbSolicitacaoItens("CD_AGROTOXICO_CIDASC").Value = txtAgrotoxicoCidasc.Text
                End If

                If IsNumeric(txtCodigoDosagem.Text) AndAlso CDbl(txtCodigoDosagem.Text) > 0 Then
                    ' Dosage and application-mode codes are cleared to DBNull when they are
                    ' missing, non-numeric or zero.
                    TbSolicitacaoItens("CD_DOSAGEM").Value = txtCodigoDosagem.Text
                Else
                    TbSolicitacaoItens("CD_DOSAGEM").Value = DBNull.Value
                End If

                If IsNumeric(txtModalidade.Text) AndAlso CDbl(txtModalidade.Text) > 0 Then
                    TbSolicitacaoItens("CD_MODALIDADE_APLICACAO").Value = txtModalidade.Text
                Else
                    TbSolicitacaoItens("CD_MODALIDADE_APLICACAO").Value = DBNull.Value
                End If

                ' Commits the added or edited row. Any error raised up to this point leaves it
                ' uncommitted.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The saved code is handed to Localizar, which is called next, through
            ' Variaveis.Codigo_Pesquisado.
            Variaveis.Codigo_Pesquisado = CLng(ed_CodMaterial.Text)

            Localizar()

            st_Status.Text = "Pronto."

        Catch ex As Exception

            ' CancelUpdate is called only when the recordset is open and positioned on a record,
            ' so the error path does not fail on an empty or closed recordset.
            If TbSolicitacaoItens.State <> ADODB.ObjectStateEnum.adStateClosed AndAlso _
               Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then
                TbSolicitacaoItens.CancelUpdate()
            End If
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
