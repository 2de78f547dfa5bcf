' Command handlers for a prescription item form: edit, cancel, delete and save, plus checks on
' whether the linked launch may still be changed and on the next prescription number. Gravar
' copies the form fields into the ADODB recordset TbReceituario, then reloads the saved row
' through Codigo_Pesquisado and Localizar and refreshes the item grid. lbl_Cod holds the current
' item key: a numeric value means an existing row, anything else means an unsaved one. Each
' command reports exceptions to Trata_Erros along with its own method name.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Receituarios
    Inherits System.Windows.Forms.Form

#Region "COMANDOS"

    Private Function ValidarAtualizaUltimaReceita() As Boolean

        ' The result is whatever GerarNumeroReceita returns for the configuration tied to the
        ' technician in txt_RespTecnico and the current branch; CInt throws if the technician box
        ' is not numeric.
        Return GerarNumeroReceita(_repositorioEmpresa.ObterReceitasCreaConfiguracao(CInt(txt_RespTecnico.Text), CInt(Codigo_Filial)))

    End Function

    Private Sub Alterar()

        Try

            ' The Edit button's Enabled state acts as the gate, so a call while editing is not
            ' allowed leaves the form unchanged.
            If Not btn_Editar.Enabled Then Exit Sub

            Controla_Botoes(3)

            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Function PermiteAlterarReceituario() As Boolean

        Dim codigoLancamento As Integer

        ' A blank launch label lets editing proceed without a database check.
        If String.IsNullOrWhiteSpace(lbl_Lancamento.Text) Then Return True

        codigoLancamento = CInt(lbl_Lancamento.Text)

        ' A zero or negative launch code blocks editing outright.
        If codigoLancamento <= 0 Then Return False

        Dim statusReceituario As EStatusLancamento
        Dim status As Integer

        status = _repositorio.BuscarPorQuery(Of Integer)($"SELECT CD_STATUS_NFE FROM TBL_RECEITUARIOS_GERADOS WHERE CD_LANCAMENTO = {codigoLancamento}")
        ' A status of zero or less is treated as Pendente.
        statusReceituario = If(status > 0, CType(status, EStatusLancamento), EStatusLancamento.Pendente)

        ' Only Pendente or Cancelado allow changes; for example, a stored status of 0 maps to
        ' Pendente and returns True.
        Return {EStatusLancamento.Pendente, EStatusLancamento.Cancelado}.Contains(statusReceituario)

    End Function

    Private Sub Cancelar()

        Try

            ' For a saved item, pending edits are discarded by reloading it; otherwise Type_Cast
            ' clears the form and the buttons return to mode 1.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            If Not btn_Excluir.Enabled Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status text repaint before the blocking delete.
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                If MsgBox("Confirma Exclusão do Item do Receituário : " & lbl_Cod.Text & "?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia(False)
                Deleta_Dados("TBL_RECEITUARIOS_GERADOS", "(CD_RECEITUARIO = " & lbl_Cod.Text & ")")

                ' Linha_Atual steps back one to account for the removed row.
                Linha_Atual -= 1

            Else

                ' For an unsaved item, deleting only asks whether to discard the entry.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Both branches reload the grid and reset the form with Novo(2).
            Carrega_Grid_Itens()
            Novo(2)

            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Dim _str As String

        Try

            If Not btn_Salvar.Enabled Then Exit Sub
            ' Tabbing out of the focused control lets its validation run before the error
            ' providers are checked.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Any field still flagged aborts the save and moves focus to it.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title) : Seta_Foco_Erro(frm_Principal.ErrorProvider, Me) : Exit Sub

            Formata_Campos()

            ' If no technician was entered, the one assigned to the current branch is used.
            If Not IsNumeric(txt_RespTecnico.Text) Then txt_RespTecnico.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_RESPTECNICO", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            ' State 0 is a closed recordset; opening it on CD_RECEITUARIO = 0 gives an empty,
            ' updatable result that new rows can be added to.
            If TbReceituario.State = 0 Then
                _str = "SELECT * FROM DBO.TBL_RECEITUARIOS_GERADOS WHERE (CD_RECEITUARIO = 0)"
                TbReceituario.Open(_str, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                _str = String.Empty
            End If

            ' With a numeric lbl_Cod, no AddNew is done, so the fields are written to the
            ' recordset's current record, which must already be that item.
            If Not IsNumeric(lbl_Cod.Text) Then TbReceituario.AddNew()

            TbReceituario.Fields("CD_LANCAMENTO").Value = lbl_Lancamento.Text

            TbReceituario.Fields("CD_ORIGEM").Value = 1

            TbReceituario.Fields("DS_CULTURA").Value = txt_Cultura.Text

            TbReceituario.Fields("DS_DIAGNOSTICO").Value = txt_Diagnostico.Text

            TbReceituario.Fields("DS_PRODUTO").Value = txt_Produto.Text

            TbReceituario.Fields("DS_DOSAGEM").Value = txt_Dosagem.Text

            TbReceituario.Fields("DS_EPOCA_APLICAR").Value = txt_Epoca_Aplicacao.Text

            TbReceituario.Fields("DS_EQUIPAMENTO").Value = txt_Equipamento.Text

            TbReceituario.Fields("DS_FITOXIDADE").Value = txt_Fitoxidade.Text

            TbReceituario.Fields("DS_OBSERVACOES").Value = txt_Observacoes.Text

            TbReceituario.Fields("DS_AREA_TRATAR").Value = txt_AreaTratar.Text

            ' CDbl throws on an empty quantity, and the handler below then cancels the pending
            ' update.
            TbReceituario.Fields("NR_QUANTIDADE").Value = CDbl(txt_Quantidade.Text)

            TbReceituario.Fields("DS_CARRENCIA").Value = txt_Carrencia.Text

            TbReceituario.Fields("DS_TOXIDADE").Value = txt_Toxidade.Text

            TbReceituario.Fields("CD_RESPTECNICO").Value = txt_RespTecnico.Text

            ' A numeric dosage becomes text with the comma swapped for a dot, so "1,5" is stored
            ' as "1.5"; anything else is stored as 0.
            If IsNumeric(txt_DosagemProduto.Text) Then TbReceituario.Fields("NR_DOSAGEM_PRODUTO").Value = Replace(CDbl(txt_DosagemProduto.Text), ",", ".") Else TbReceituario.Fields("NR_DOSAGEM_PRODUTO").Value = 0

            TbReceituario.Fields("DS_CALDA_AGUA").Value = txt_Calda_Agua.Text

            ' Empty boxes are written as DBNull rather than empty strings.
            TbReceituario.Fields("CD_MODALIDADE_APLICACAO").Value = If(txtModalidade.Text <> "", txtModalidade.Text, DBNull.Value)

            TbReceituario.Fields("DS_MIP_MEP").Value = txt_mip_mep.Text

            TbReceituario.Fields("CD_DOSAGEM").Value = If(txt_DosagemProduto.Text <> "", txt_DosagemProduto.Text, DBNull.Value)

            ' The location fields become DBNull when their codes are not numeric or their labels
            ' are empty.
            If IsNumeric(txtTipoLogradouro.Text) Then TbReceituario.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value = txtTipoLogradouro.Text Else TbReceituario.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value = DBNull.Value
            If lblTipoLogradouro.Text <> "" Then TbReceituario.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value = lblTipoLogradouro.Text Else TbReceituario.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value = DBNull.Value
            If IsNumeric(txtLocalidade.Text) Then TbReceituario.Fields("CD_LOCALIDADE_CIDASC").Value = txtLocalidade.Text Else TbReceituario.Fields("CD_LOCALIDADE_CIDASC").Value = DBNull.Value
            If lblLocalidade.Text <> "" Then TbReceituario.Fields("DS_LOCALIDADE_CIDASC").Value = lblLocalidade.Text Else TbReceituario.Fields("DS_LOCALIDADE_CIDASC").Value = DBNull.Value

            If txtNomePropriedade.Text <> "" Then TbReceituario.Fields("DS_PROPRIEDADE_CIDASC").Value = txtNomePropriedade.Text Else TbReceituario.Fields("DS_PROPRIEDADE_CIDASC").Value = DBNull.Value

            TbReceituario.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_Cod.Text) Then

                ' A new row's key is read back from the table's identity, then the record is
                ' reloaded so the form shows what was stored.
                lbl_Cod.Text = Busca_Identity("TBL_RECEITUARIOS_GERADOS")

                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                Call Localizar()

            Else

                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                Call Localizar()

            End If

            Carrega_Grid_Itens()

            st_Status.Text = "Pronto."

        Catch ex As Exception

            ' State 1 is an open recordset; pending changes are cancelled only when a current
            ' record exists, so a failed save does not leave an edit in progress.
            If TbReceituario.State = 1 AndAlso Not TbReceituario.BOF AndAlso Not TbReceituario.EOF Then TbReceituario.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:   " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
