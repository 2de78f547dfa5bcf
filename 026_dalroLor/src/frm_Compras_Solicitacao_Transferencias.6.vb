' Handles one stock transfer request on this form: loading one of its items from a database view
' into the edit fields, preparing for a new item, and finalizing or cancelling the whole request
' by changing its status inside a transaction. Two lot helpers either fill the item fields from a
' stock lot and save them, or read the quantity a lot already has in the detail grid.
' Codigo_Pesquisado is shared state: it must be set before Localizar or Localizar_Itens runs, and
' the item loader clears it once used. The ADODB recordsets held by the form stay open between
' calls and are closed only when the form closes. Toolbar buttons send the configured shortcut key
' rather than acting themselves, so all actions go through the keyboard handler.
Imports ADODB

Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the item fields from the lot and then saves. The quantity is the lot's whole stock
    ''' number. If no unit matches the material's unit code, FirstOrDefault yields Nothing and
    ''' reading Abreviatura raises; there is no handler here, so the error goes to the caller.
    ''' Gravar_Itens is called only after every field has been set from the lot.
    ''' </summary>
    Private Sub GravarItemLoteAutomaticamente(lote As Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialEstoqueLote)
        Dim item = _materialRepositorio.BuscarMaterial(lote.CodigoMaterial)
        txt_Produto.Text = lote.CodigoMaterial
        lbl_Produto.Text = item.Descricao
        lbl_Unidade.Text = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialUnidade)(Function(x) x.Codigo = item.CodigoUnidade).FirstOrDefault.Abreviatura
        txt_NrQuantidade.Text = lote.NumeroEstoque
        txt_Lote.Text = lote.CodigoLote
        Call Gravar_Itens(0, True)
    End Sub

    ''' <summary>
    ''' Returns the quantity of the first grid row with the same material whose lot equals this lot
    ''' or whose lot cell is empty. It does not sum matches. Example: rows (material 10, no lot, qty
    ''' 5) and (10, lot 7, qty 3), looked up for lot (10, 7), return 5. If nothing matches, the
    ''' result is 0.
    ''' </summary>
    Private Function ObterSaldoLoteUtilizadoGrid(materialEstoqueLote As Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialEstoqueLote) As Decimal
        Return (From row As DataGridViewRow In dgv_Detalhamento.Rows.Cast(Of DataGridViewRow)()
                Where _
                row.Cells("CD_MATERIAL").Value IsNot Nothing AndAlso CLng(row.Cells("CD_MATERIAL").Value) = materialEstoqueLote.CodigoMaterial _
                AndAlso (
                row.Cells("CD_LOTE").Value Is Nothing OrElse CLng(row.Cells("CD_LOTE").Value) = materialEstoqueLote.CodigoLote
                )
                Select CType(row.Cells("NR_QUANTIDADE").Value, Decimal)
                ).FirstOrDefault()
    End Function

    Private Sub Localizar_Itens()
        Try
            Dim sSQL As String
            Dim Tabela As Recordset

            ' Zero means no item was picked, so the fields are left untouched.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the blocking query.
            Application.DoEvents()

            Call Loading_Inicia(False)

            sSQL = ""

            ' Tabela points to the form-level item recordset, so the query below leaves that
            ' shared recordset positioned on this item. It is closed first because ADODB cannot
            ' reopen a recordset that is already open.
            Tabela = TbSolicitacaoItens

            If Tabela.State = 1 Then
                Tabela.Close()
            End If

            ' CLng raises if lbl_Cod is not numeric, and the Catch reports the error. If no row
            ' matches, reading any field below raises the ADO end-of-file error, which is also
            ' caught.
            sSQL = "SELECT * FROM DBO.SEL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = " & CLng(lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
            Tabela.Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Cleared so that a later call without a new selection exits early.
            Codigo_Pesquisado = 0
            sSQL = ""

            ' Each field is copied only when its value is numeric or a date. On a null the control
            ' keeps whatever text it had before.
            If IsNumeric(Tabela.Fields("CD_ID").Value) Then
                lbl_ID.Text = Tabela.Fields("CD_ID").Value
            End If

            If IsNumeric(Tabela.Fields("CD_ITEM").Value) Then
                ed_Item.Text = Tabela.Fields("CD_ITEM").Value
            End If

            If IsNumeric(Tabela.Fields("CD_MATERIAL").Value) Then
                txt_Produto.Text = Tabela.Fields("CD_MATERIAL").Value
            End If

            If IsNumeric(Tabela.Fields("NR_QUANTIDADE").Value) Then
                txt_NrQuantidade.Text = Tabela.Fields("NR_QUANTIDADE").Value
            End If

            If IsDate(Tabela.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = Tabela.Fields("DT_CADASTRO").Value
            End If

            If IsDate(Tabela.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = Tabela.Fields("DT_ATUALIZACAO").Value
            End If

            ' Unlike the fields above, the lot is blanked when it is not numeric, so a previous
            ' item's lot cannot remain on screen.
            txt_Lote.Text = IIf(IsNumeric(Tabela.Fields("CD_LOTE").Value), Tabela.Fields("CD_LOTE").Value, "")

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(Tabela.Fields("DS_LOGIN").Value) Then
                lbl_Usuario.Text = Tabela.Fields("DS_LOGIN").Value
            End If

            If Not IsDBNull(Tabela.Fields("DS_LOGINAT").Value) Then
                lbl_UsuarioAt.Text = Tabela.Fields("DS_LOGINAT").Value
            End If

            If Not IsDBNull(Tabela.Fields("DS_UNIDADE").Value) Then
                lbl_Unidade.Text = Tabela.Fields("DS_UNIDADE").Value
            End If

            If Not IsDBNull(Tabela.Fields("DS_MATERIAL").Value) Then
                lbl_Produto.Text = Tabela.Fields("DS_MATERIAL").Value
            End If

            ' The lot description is blanked on null for the same reason.
            lbl_Lote.Text = IIf(IsDBNull(Tabela.Fields("DS_LOTE").Value), "", Tabela.Fields("DS_LOTE").Value)

            ' Only the local reference is dropped; TbSolicitacaoItens itself stays open.
            Tabela = Nothing

            Call Loading_Fim(False)

            If txt_Produto.Enabled Then
                txt_Produto.Focus()
            End If

            If Not IsNothing(Me.ActiveControl) Then
                ' Stores the text of whichever control has focus after the product field was
                ' focused.
                txt_DescCampo = Me.ActiveControl.Text
            End If

            frm_Principal.ErrorProvider.Clear()

            Call Formata_Campos()

            ReDim Vetor_Dados_Atual_Itens(0)
            ReDim Vetor_Dados_Anterior_Itens(0)

            ' Both snapshots end up referring to the same array, so right after a load the current
            ' and previous screen values are identical. The ReDim calls above are replaced by
            ' these assignments.
            Vetor_Dados_Atual_Itens = Carrega_Vetor_Dados_Tela(Me)
            Vetor_Dados_Anterior_Itens = Vetor_Dados_Atual_Itens

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only Comando 2 closes the item recordset. Any other value keeps it open while the fields are
    ''' reset and the item buttons switch to mode 1.
    ''' </summary>
    Private Sub Novo_Itens(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 2 Then
                If TbSolicitacaoItens.State = 1 Then
                    TbSolicitacaoItens.Close()
                End If
            End If

            Call Formata_Campos()
            Call Controla_Botoes_Itens(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Confirmation, stock validation, a transaction that sets status 3, and then a reload of the
    ''' request happen strictly in that order. Any step that fails returns before the next one.
    ''' </summary>
    Private Sub Finaliza_Solicitacao()
        Try
            Dim sSQL As String

            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' An empty or non-numeric status makes CDbl raise, which goes to the Catch below.
            ' Status 2 and status 3, which the UPDATE writes, are refused here.
            If CDbl(ed_Status.Text) = 2 OrElse CDbl(ed_Status.Text) = 3 Then
                MsgBox("A SOLICITAÇÃO DE TRANSFERÊNCIA JÁ ESTA FINALIZADA.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Finalizar a Solicitação de Transferência?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Stock validation runs after the user confirms but before the transaction starts, so
            ' a refusal leaves nothing to roll back.
            If Not Validar_Estoque() Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Solicitação de Transferência."
            Application.DoEvents()

            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            ' CONVERT style 112 stores the server's current date as eight characters in yyyymmdd
            ' form, with no time part.
            sSQL = "UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET CD_STATUS = 3, DT_FINALIZACAO = CONVERT(CHAR(8),GETDATE(), 112) WHERE CD_SOLICITACAO = " & CLng(lbl_Cod.Text)
            ConexaoBd.CnBanco.Execute(sSQL)

            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            ' The reload is reached only after a successful commit. Setting Codigo_Pesquisado
            ' makes Localizar show the request with its new status.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call Localizar()

        Catch ex As Exception
            ' The inner Try discards any error raised by the rollback itself, so the original
            ' exception is still the one reported.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Cancellation is allowed only for status 2 and only when no transfer note has been issued for
    ''' the request. It then sets status 4 inside a transaction and reloads, the same way finalizing
    ''' does.
    ''' </summary>
    Private Sub Cancela_Solicitacao()
        Try
            Dim sSQL As String
            Dim lNrNotaTransf As String
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            If CDbl(ed_Status.Text) <> 2 Then
                MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando NF Transferência."
            Application.DoEvents()
            ' Any result that is not numeric is treated as meaning no note exists for this
            ' request.
            lNrNotaTransf = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_NOTA", "TBL_NOTAS_EMITIDAS", "CD_SOLICITACAO = " & CLng(lbl_Cod.Text), "", "")
            If IsNumeric(lNrNotaTransf) Then
                MsgBox("SOLICITAÇÃO DE COMPRA VINCULADA AO LANÇAMENTO DE TRANSFERÊNCIA: " & lNrNotaTransf & vbNewLine &
                    "IMPOSSÍVEL CANCELAR LANÇAMENTO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Cancelar Solicitação de Transferência?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Solicitação de Transferência."
            Application.DoEvents()

            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            ' Status 4 is written. Finalizing, by contrast, refuses status 2 and 3 and writes 3.
            sSQL = "UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET CD_STATUS = 4 WHERE CD_SOLICITACAO = " & CLng(lbl_Cod.Text)
            ConexaoBd.CnBanco.Execute(sSQL)

            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call Localizar()

        Catch ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Eventos do Form"

    ''' <summary>
    ''' Each of the four recordsets is closed only if its State is 1 (open), because closing a
    ''' closed recordset raises. The references are released before the form is freed.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_Transferencias_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbSolicitacao.State = 1 Then
                TbSolicitacao.Close()
            End If

            TbSolicitacao = Nothing

            If TbSolicitacaoItens.State = 1 Then
                TbSolicitacaoItens.Close()
            End If

            TbSolicitacaoItens = Nothing

            If TbSolicitacao_Total.State = 1 Then
                TbSolicitacao_Total.Close()
            End If

            TbSolicitacao_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut is matched against its configured key code with Shift not held. The first
    ''' match runs its action and exits.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_Transferencias_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then 'Novo...
                e.Handled = False
                Call Novo(0)
                If txt_Filial_Destino.Enabled Then
                    txt_Filial_Destino.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then 'Salvar...
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then 'Pesquisar...
                e.Handled = False

                ' With the X_ALTERAR permission, a disabled Edit button and an existing request
                ' code, the user is offered a save before searching. Declining clears the error
                ' marks so the check below does not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_COMPRAS_SOLICITACAO", "CD_SOLICITACAO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Errors that remain, such as a save that failed validation, stop the search so
                ' unsaved work is not replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                frm_Nome = Me.Name

                ' After the search window the grid position counters are reset and Localizar runs
                ' to load the record.
                Call Centra_Pesquisa(frm_PesqCompras_Solicitacao, "frm_Compras_Solicitacao_Transferencias", False, False)
                Linha_Atual = 0
                iTopRow = 0

                Call Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'Imprimir...
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then 'Editar...
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then 'Excluir...
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then 'Cancelar...
                e.Handled = False

                ' Focus moves to the destination branch field before Cancelar runs.
                If txt_Filial_Destino.Enabled Then
                    txt_Filial_Destino.Focus()
                End If

                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then 'Informações da Tabela...
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_SOLICITACAO", "SEL_COMPRAS_SOLICITACAO")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then 'Sair...
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Solicitacao_Transferencias_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botões"
    ''' <summary>
    ''' Each button sends the shortcut key configured for its action instead of calling the action.
    ''' The action then goes through the same keyboard path as the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}") 'Novo...
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}") 'Editar...
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}") 'Excluir...
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent, so it already holds this form's name when
            ' the search key is processed.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}") 'Pesquisar...
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}") 'Salvar...
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}") 'Cancelar...
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}") 'Ajuda...
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}") 'Informação das Tabelas...
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
