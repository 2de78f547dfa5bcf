' Handles the service-item lines of a service order opened from one of two header forms,
' frm_Ordem_Servico or frm_Ordem_Servico_Simplificado, picked by the name held in
' frm_Chamou_Detalhamento. Localizar loads one row from the SEL_ORDEM_SERVICO_ITENS_SERVICO view
' into the controls. Gravar inserts or updates TBL_ORDEM_SERVICO_ITENS_SERVICO through ADO, and
' Excluir deletes the row. Alterar, Novo and Cancelar move the form between editing, blank and
' loaded states through Controla_Botoes. Reads and writes share the TbOrdem_ServicoItens
' recordset, which each method closes and reopens with its own query, so its contents reflect the
' last query run; a numeric lbl_ID marks a saved row, anything else an unsaved entry.
Imports System.Data.SqlClient
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Ordem_Servico_Produtos_Servicos
    Inherits Form

#Region "Declaração da Variaveis Públicas da Classe"
#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Puts the loaded item into edit mode (Controla_Botoes(3)) only after the permission check,
    ''' the header status check and the date-window check all pass.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Not ValidarEdicaoPermissaoSituacao("ALTERAR") Then Exit Sub

            ' The header's status decides whether items may change; the text is compared with a
            ' number, so a status of "2" (finalized) or "7" (grouped) blocks editing with a
            ' message.
            Select Case frm_Chamou_Detalhamento

                Case "frm_Ordem_Servico"
                    If frm_Ordem_Servico.ed_Status.Text = 2 Then
                        MsgBox("Atenção... Lançamento Nr. " & frm_Ordem_Servico.lbl_Cod.Text & " FINALIZADO." & Chr(13) & _
                              "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    ElseIf frm_Ordem_Servico.ed_Status.Text = 7 Then
                        MsgBox("Não é Possível Alterar uma Ordem de Serviço Agrupada.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    End If

                Case "frm_Ordem_Servico_Simplificado"

                    If frm_Ordem_Servico_Simplificado.ed_Status.Text = 2 Then
                        MsgBox("Atenção... Lançamento Nr. " & frm_Ordem_Servico_Simplificado.lbl_Cod.Text & " FINALIZADO." & Chr(13) & _
                              "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    ElseIf frm_Ordem_Servico_Simplificado.ed_Status.Text = 7 Then
                        MsgBox("Não é Possível Alterar uma Ordem de Serviço Agrupada.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    End If

            End Select


            If btn_Editar.Enabled = False Then Exit Sub

            ' Verifica_Dias_Alterar_Dados is given the registration date, so an item older than
            ' the allowed window cannot be put into edit mode.
            If Not (Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text)) Then Exit Sub

            Controla_Botoes(3)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' For a saved row, Cancelar discards the edits by reloading the same item from the database.
    ''' For an unsaved entry it only resets the form back to the blank state.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then

                'Retorna a Ultima Pesquisa 
                Codigo_Pesquisado = ed_Item.Text
                Localizar()

            Else

                Type_Cast(Me)

                Controla_Botoes(1)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the saved item after confirmation, or asks before dropping an unsaved entry. Both
    ''' paths then refresh the totals and leave a blank form through Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia(False)

                ' Val turns the code text into a number, so a blank or non-numeric field gives 0
                ' and "12a" gives 12. The row is matched on order and item together.
                Deleta_Dados("TBL_ORDEM_SERVICO_ITENS_SERVICO", "(CD_ORDEM = " & Val(ed_Ordem.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Linha_Atual is decremented so that the position kept for the item list still
                ' points inside the list once a row is gone.
                Linha_Atual = Linha_Atual - 1

                Atualiza_Item()

            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            Carrega_Totais_Itens()

            ' Command 2 also closes the shared recordset, which Novo does not do when called with
            ' 0.
            Novo(2)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the fields, then writes one row through the shared recordset: AddNew when lbl_ID
    ''' is not numeric, otherwise an update of the row matched by order and item. It finishes by
    ''' reloading that row through Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Dim Tabela As Recordset
        Dim Sql As String

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends TAB so the control being edited loses focus and its leave handlers can run
            ' once DoEvents pumps messages, before the values below are read.
            SendKeys.Send("{TAB}")

            If ValidarGravacaoPermissaoSituacao("GRAVAR") Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If X_Visualiza_Valor_OS = False Then
                If CDbl(txt_VlUnitario.Text) <= 0 Then MsgBox("Valor Unitário deve ser Maior que Zero.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' These checks only mark controls on the shared ErrorProvider. Verifica_ErrorProvider
            ' further down gathers them into one message and stops the save.
            If Not IsNumeric(txt_Produto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(ed_DtEmissao.Text) Then
                If Not (Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text)) Then Exit Sub
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Formata_Campos runs after validation and before any field is copied into the
            ' recordset.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Sql = ""

            ' A new item gets its CD_ITEM from Busca_MaxItem, filtered to the header's order code
            ' (lbl_Cod) of whichever form opened this one.
            If Not IsNumeric(lbl_ID.Text) Then

                Select Case frm_Chamou_Detalhamento

                    Case "frm_Ordem_Servico"
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_ITENS_SERVICO", "CD_ORDEM = " & Val(frm_Ordem_Servico.lbl_Cod.Text))


                    Case "frm_Ordem_Servico_Simplificado"
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_ITENS_SERVICO", "CD_ORDEM = " & Val(frm_Ordem_Servico_Simplificado.lbl_Cod.Text))

                End Select

            End If

            Tabela = TbOrdem_ServicoItens

            ' State 0 means closed. A new row is added to a recordset opened with the CD_ORDEM = 0
            ' filter, used only as the target for AddNew. An existing row is reopened by order and
            ' item under a pessimistic lock.
            If Tabela.State = 0 Then

                Sql = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO WHERE (CD_ORDEM = 0)"
                Tabela.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Sql = String.Empty

            Else

                If Not IsNumeric(lbl_ID.Text) Then

                    Tabela.Close()
                    Sql = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO WHERE (CD_ORDEM = 0)"
                    Tabela.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty

                Else

                    Tabela.Close()
                    Sql = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO WHERE (CD_ORDEM = " & Val(ed_Ordem.Text) & ") and (CD_ITEM = " & Val(ed_Item.Text) & ")"
                    Tabela.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty

                End If

            End If

            ' Owner, order, item and linked-item keys are written only on insert, so editing an
            ' item never moves it to another order or position.
            If Not IsNumeric(lbl_ID.Text) Then

                Tabela.AddNew()
                Tabela.Fields("CD_USUARIO").Value = Codigo_Usuario
                Tabela.Fields("CD_ORDEM").Value = ed_Ordem.Text
                Tabela.Fields("CD_ITEM").Value = ed_Item.Text
                Tabela.Fields("CD_ITEM_VINCULADO").Value = ed_Item_Vinculado.Text

            End If

            Tabela.Fields("CD_SERVICO").Value = txt_Produto.Text
            Tabela.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            Tabela.Fields("CD_MATERIAL").Value = ed_Produto_Vinculado.Text
            Tabela.Fields("DS_MATERIAL").Value = lbl_Produto_Vinculado.Text
            Tabela.Fields("DS_SERVICO").Value = lbl_Produto.Text
            Tabela.Fields("DS_UNIDADE").Value = lbl_Unidade.Text
            Tabela.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)

            Tabela.Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
            Tabela.Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)

            ' A blank or whitespace-only note is stored as NULL rather than as an empty string.
            If Trim(txt_OBS.Text) <> "" Then
                Tabela.Fields("DS_OBS").Value = txt_OBS.Text
            Else
                Tabela.Fields("DS_OBS").Value = DBNull.Value
            End If

            ' The update stamp comes from the server clock, so workstation clock differences do
            ' not affect DT_ATUALIZACAO.
            Tabela.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

            Tabela.Update()

            ' Clearing the local reference leaves TbOrdem_ServicoItens open on the written row,
            ' which is why CD_ID can still be read from it below.
            Tabela = Nothing

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbOrdem_ServicoItens.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Carrega_Totais_Itens()

            ' When X_Novo_Registro_Item is set, sending the key for Cd_Novo starts the next blank
            ' item right away.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' CancelUpdate is called only when the recordset is open (State 1) and positioned on a
            ' row, so a failed write does not leave a pending AddNew or edit.
            If TbOrdem_ServicoItens.State = 1 AndAlso Not TbOrdem_ServicoItens.BOF AndAlso Not TbOrdem_ServicoItens.EOF Then TbOrdem_ServicoItens.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the item selected by Codigo_Pesquisado together with ed_Item_Vinculado into the
    ''' controls. It needs both values numeric and a known calling form.
    ''' </summary>
    Private Sub Localizar()

        Dim SQL As String
        Dim Tabela As Recordset

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub
            If Not IsNumeric(ed_Item_Vinculado.Text) Then Exit Sub
            ' The form is reset before filling, so any column skipped below because it is null or
            ' not numeric leaves its control at the reset value, not at the previous item's value.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            SQL = ""
            Tabela = TbOrdem_ServicoItens

            If Tabela.State = 1 Then
                Tabela.Close()
            End If


            ' The view is queried rather than the table because it also supplies the user logins
            ' and the service descriptions shown in the labels.
            Select Case frm_Chamou_Detalhamento

                Case "frm_Ordem_Servico"
                    SQL = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS_SERVICO WHERE (CD_ORDEM = " & Val(frm_Ordem_Servico.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ") AND (CD_ITEM_VINCULADO = " & Val(ed_Item_Vinculado.Text) & ")"

                Case "frm_Ordem_Servico_Simplificado"
                    SQL = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS_SERVICO WHERE (CD_ORDEM = " & Val(frm_Ordem_Servico_Simplificado.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ") AND (CD_ITEM_VINCULADO = " & Val(ed_Item_Vinculado.Text) & ")"
            End Select


            Tabela.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' The search key is cleared as soon as the query runs, so a later call cannot repeat a
            ' stale search.
            Codigo_Pesquisado = 0
            SQL = String.Empty

            ' When nothing is found the buttons still go to mode 4 and the method returns before
            ' touching the labels.
            If Tabela.RecordCount <= 0 Then
                Controla_Botoes(4)
                Loading_Fim(False)
                Exit Sub
            End If

            If IsNumeric(Tabela.Fields("CD_ID").Value) Then lbl_ID.Text = Tabela.Fields("CD_ID").Value
            If IsNumeric(Tabela.Fields("CD_ITEM").Value) Then ed_Item.Text = Tabela.Fields("CD_ITEM").Value
            If IsNumeric(Tabela.Fields("CD_MATERIAL").Value) Then ed_Produto_Vinculado.Text = Tabela.Fields("CD_MATERIAL").Value
            If IsNumeric(Tabela.Fields("CD_SERVICO").Value) Then txt_Produto.Text = Tabela.Fields("CD_SERVICO").Value
            If IsNumeric(Tabela.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = Tabela.Fields("NR_QUANTIDADE").Value
            If IsNumeric(Tabela.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = Tabela.Fields("VL_UNITARIO").Value
            If IsNumeric(Tabela.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = Tabela.Fields("VL_TOTAL").Value
            If Not IsDBNull(Tabela.Fields("DS_OBS").Value) Then txt_OBS.Text = Tabela.Fields("DS_OBS").Value


            If IsDate(Tabela.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = Tabela.Fields("DT_CADASTRO").Value
            If IsDate(Tabela.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = Tabela.Fields("DT_ATUALIZACAO").Value


            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(Tabela.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = Tabela.Fields("DS_LOGIN").Value
            If Not IsDBNull(Tabela.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = Tabela.Fields("DS_LOGINAT").Value

            If Not IsDBNull(Tabela.Fields("DS_SERVICO").Value) Then lbl_Produto.Text = Tabela.Fields("DS_SERVICO").Value
            If Not IsDBNull(Tabela.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = Tabela.Fields("DS_UNIDADE").Value

            Tabela = Nothing

            ' Header data and item totals are refreshed after every successful load, so the totals
            ' follow the item on screen.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the form for a new item unless permission is denied or the header is finalized (2) or
    ''' grouped (7). Unlike Alterar, it leaves silently in those cases.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            If Not ValidarEdicaoPermissaoSituacao("NOVO") Then Exit Sub

            Select Case frm_Chamou_Detalhamento

                Case "frm_Ordem_Servico"
                    If frm_Ordem_Servico.ed_Status.Text = 2 OrElse _
                       frm_Ordem_Servico.ed_Status.Text = 7 Then Exit Sub


                Case "frm_Ordem_Servico_Simplificado"
                    If frm_Ordem_Servico_Simplificado.ed_Status.Text = 2 OrElse _
                       frm_Ordem_Servico_Simplificado.ed_Status.Text = 7 Then Exit Sub

            End Select

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Command 0 is the user's own request. A disabled btn_Editar here means an entry is
            ' still being edited, so the user is offered a save first.
            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                'Verifica se o Registro Anterior não foi Gravado
                If btn_Editar.Enabled = False Then
                    If (MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes) Then Gravar(0)
                End If

            End If

            ' Command 2, used by Excluir, closes the shared recordset so the deleted row is not
            ' kept open on it.
            If Comando = 2 Then
                If TbOrdem_ServicoItens.State = 1 Then TbOrdem_ServicoItens.Close()
            End If

            Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub


#End Region

End Class
