' Loads a production order onto the screen, prepares the screen for a new one and counts the
' order's consumed items. Localizar takes the code from Codigo_Pesquisado and reopens the shared
' TbOrdem_Producao recordset on SEL_ORDEM_PRODUCAO. It copies the row and the looked-up
' descriptions into the controls, then calls Carrega_Totais_NF, which reads the lbl_Cod value it
' has just set, and finishes with button state 4. Novo can offer to save through Gravar, closes
' TbOrdem_Producao when Comando is 2, and leaves the buttons in state 1. Carrega_Totais_NF reuses
' TbOrdem_Producao_Total on every call, closing it before reopening.
Imports System.Reflection

''' <summary>
''' Locating, starting and totalling a production order, written like the third-party production
''' order (frm_Ordem_Producao_Terceiros) on the fields this screen saves in Gravar
''' (TBL_ORDEM_PRODUCAO, read back through SEL_ORDEM_PRODUCAO).
''' </summary>
Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads Codigo_Pesquisado, which the caller sets before calling, and shows the matching order.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' Zero means nothing to look up. It is reset after opening, so a repeated call does
            ' not reload the same order.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' The recordset is shared with Novo and with later lookups. An ADO recordset that is
            ' still open cannot be opened again, so it is closed first.
            If TbOrdem_Producao.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrdem_Producao.Close()

            ' CLng writes the code as a whole number into the SQL text. For example, 125 gives
            ' WHERE (CD_ENTRADA = 125).
            TbOrdem_Producao.Open("SELECT * FROM DBO.SEL_ORDEM_PRODUCAO WHERE (CD_ENTRADA = " & CLng(Codigo_Pesquisado) & ")",
                                  Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            ' Reset before the row check, so a code with no matching order is also cleared.
            Codigo_Pesquisado = 0

            ' With no matching row the screen keeps what it showed.
            If TbOrdem_Producao.RecordCount <= 0 Then
                Call Loading_Fim(False)
                Exit Sub
            End If

            With TbOrdem_Producao

                ' Every field is copied only when it has the expected type or is not NULL. A NULL
                ' or mistyped value leaves that control as it was.
                If IsNumeric(.Fields("CD_ENTRADA").Value) Then
                    lbl_Cod.Text = .Fields("CD_ENTRADA").Value
                    txt_Codigo.Text = .Fields("CD_ENTRADA").Value
                End If

                If IsNumeric(.Fields("CD_STATUS").Value) Then ed_Status.Text = .Fields("CD_STATUS").Value
                If IsNumeric(.Fields("CD_CLIENTE").Value) Then txt_Cliente.Text = .Fields("CD_CLIENTE").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsDate(.Fields("DT_ENTRADA").Value) Then txt_DtEntrada.Text = .Fields("DT_ENTRADA").Value
                If IsDate(.Fields("DT_ENTREGA").Value) Then txt_DtEntrega.Text = .Fields("DT_ENTREGA").Value
                If IsDate(.Fields("DT_FINALIZACAO").Value) Then txt_DtFinalizacao.Text = .Fields("DT_FINALIZACAO").Value
                If IsNumeric(.Fields("CD_OBRA").Value) Then txt_Obra.Text = .Fields("CD_OBRA").Value
                If IsNumeric(.Fields("CD_TABELA_CONTABIL").Value) Then txtTabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_COMENTARIOS").Value) Then txt_Comentarios.Text = .Fields("DS_COMENTARIOS").Value
                ' The stored value is used directly as the combo index: 0 selects the first entry
                ' and 1 the second. A value past the list raises an error, which goes to the
                ' handler below.
                If IsNumeric(.Fields("X_REPROCESSAMENTO_MATERIAL").Value) Then cmb_Reprocessamento_Materiais.SelectedIndex = CInt(.Fields("X_REPROCESSAMENTO_MATERIAL").Value)
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

            End With

            ' The descriptions of the work, accounting table and carrier come from their own
            ' tables, as their fields' lookups read them.
            lbl_Obra.Text = If(IsNumeric(txt_Obra.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBRA", "TBL_OBRAS", "CD_OBRA = " & CLng(txt_Obra.Text), "", ""), "")
            ' BuscaNomeTabelaContabil fills lblTabelaContabil itself. A non-numeric code only
            ' clears the label.
            If IsNumeric(txtTabelaContabil.Text) Then BuscaNomeTabelaContabil(txtTabelaContabil.Text) Else lblTabelaContabil.Text = ""
            lbl_Transportador.Text = If(IsNumeric(txt_Transportador.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(txt_Transportador.Text), "", ""), "")

            ' Unless a registration screen made the call, the active control's text is kept in
            ' Variaveis.txt_DescCampo.
            If Variaveis.frm_Chamou <> "CHAMOU_CADASTRO" And Variaveis.frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Needs lbl_Cod, set above.
            Call Carrega_Totais_NF()

            ' State 4 is the buttons' state for an order that has been loaded. Novo leaves them in
            ' state 1.
            Call Controla_Botoes(4)

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Called here as well, so a failure while loading does not leave the loading indicator
            ' running.
            Call Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 comes from the Novo button. Comando 2 also closes TbOrdem_Producao. Every other
    ''' value only resets the screen and the buttons.
    ''' </summary>
    Private Sub Novo(Optional ByVal Comando As Byte = 0)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 honours the Novo button and offers to save while an order is being edited.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled Editar button is read as an order being edited. Yes saves it through
                ' Gravar(0) before the screen is cleared, and No drops the changes.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbOrdem_Producao.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrdem_Producao.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The number of consumed items of the order in lbl_Cod.</summary>
    Private Sub Carrega_Totais_NF()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Ordem de Produção."
            Application.DoEvents()

            With TbOrdem_Producao_Total

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' COUNT always returns one row, with 0 when the order has no consumption items. An
                ' empty lbl_Cod goes through Val as 0, so it counts the items of order 0.
                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbOrdem_Producao_Total,
                                     "SELECT ISNULL(COUNT(CD_ITEM),0) AS NR_ITENS FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & Val(lbl_Cod.Text) & ")")

                ' The recordset stays open after this. The next call closes it before reopening.
                ed_NrItens.Text = .Fields("NR_ITENS").Value

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

End Class
