' Validates the requisition form and then writes it as one row of DBO.TBL_REQUISICAO through the
' form's ADODB recordset TbRequisicao. Each check marks or clears a control on the main form's
' ErrorProvider, and a single summary check after all of them decides whether the save goes ahead.
' A few checks end the save at once instead of leaving a mark. A blank code label means a new row
' is added, while a numeric code updates the row the open recordset is already on. After the
' write, the saved code goes to Codigo_Pesquisado and Localizar is called.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Xml.Serialization

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' A disabled save button ends the call before any check, so nothing is validated or
            ' written.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            'Forçando Saída dos Campos
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint the new text before the checks run on the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()
            '----------------------------------------------------------------------------------------'
            'Inicio - Verifica Campos Obrigatorios
            '----------------------------------------------------------------------------------------'

            '--------------------------------------------------------------------------------------------------------------
            'DESCRICAO.: VALIDA CONTA CONTABIL OBRIGATORIO
            'DATA.....: 29/08/2013
            '--------------------------------------------------------------------------------------------------------------
            If X_Obriga_Conta_Contabil Then
                ' Each required-field check uses one pattern: a message marks the control and an
                ' empty message clears it. The marks stay in place until the summary check further
                ' down reads them.
                If Not IsNumeric(txt_Conta_Contabil.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Número da Conta Contabil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '--------------------------------------------------------------------------------------------------------------

            '--------------------------------------------------------------------------------------------------------------
            'DESCRICAO.: VALIDA NRO CONTROLE AFI
            'DATA.....: 10/11/2016
            '--------------------------------------------------------------------------------------------------------------
            If X_Obriga_AFI Then
                ' Only blank or whitespace counts as missing here. Any other text, numeric or not,
                ' clears the mark.
                If Trim(txt_Nr_Controle.Text) = "" Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "Número de Controle é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '--------------------------------------------------------------------------------------------------------------


            '--------------------------------------------------------------------------------------------------------------
            'DESCRICAO.: VALIDA NRO OT
            'DATA.....: 10/11/2016
            '--------------------------------------------------------------------------------------------------------------
            If X_Obriga_OT Then
                If Trim(txt_Ordem_Trabalho.Text) = "" Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "Ordem de Trabalho é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '--------------------------------------------------------------------------------------------------------------

            If Not IsNumeric(txt_Cliente.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Unlike the optional checks above, these lines only set a mark on failure and never
            ' clear one.
            If Not IsNumeric(ed_Filial.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEmissao.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEntrega.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If X_Gerar_Item_OS Then
                ' The employee code is required only when X_Gerar_Item_OS is set.
                If Not IsNumeric(txt_Funcionario.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "Código do Funcionário é Obrigatório - Gerar OS.", ErrorIconAlignment.MiddleLeft)
            End If

            '--------------------------------------------------------------------------------------------------------------
            'DESCRICAO.: VERIFICA SE A REQUISICAO PODE SER ALTERADA / EXCLUIDA
            'DATA.....: 20/06/2018
            '--------------------------------------------------------------------------------------------------------------
            If IsDate(txt_DtEmissao.Text) Then
                ' This check runs only on a valid emission date. When it fails, the save ends
                ' quietly without the summary message, and any marks already set stay on the form.
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then Exit Sub
            End If
            '--------------------------------------------------------------------------------------------------------------

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(ed_Filial.Text), CStr(txt_DtEmissao.Text)) Then Exit Sub

            ' Both the client code and Cod_FrPagto_Padrao must be numeric for the block check to
            ' run. A False result from Get_Cliente_Bloqueado marks the client box, which then
            ' stops the save at the summary check.
            If IsNumeric(txt_Cliente.Text) And IsNumeric(Cod_FrPagto_Padrao) Then
                If Not Get_Cliente_Bloqueado(Me, Cod_FrPagto_Padrao, txt_Cliente.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Requisição Bloqueado para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            '--------------------------------------------------------------------------------------------------------------
            'DESCRICAO.: MSG A.F.I / O.T
            'DATA.....: 10/11/2016
            '--------------------------------------------------------------------------------------------------------------
            Variaveis.frm_Chamou = Me.Name

            ' This holds the route returned by Verifica_OT_AFI. A blank route skips the whole
            ' block, so it shows no message and changes no marks.
            Dim Rota_AFI_OT As String

            ' This block runs after the required-field checks. A box that is required and blank
            ' keeps the mark those checks set on it.
            If Verifica_Dados_Adicionais_Filial() = True Then
                Rota_AFI_OT = ""
                Rota_AFI_OT = Verifica_OT_AFI()
                If Trim(Rota_AFI_OT) <> "" Then
                    If Rota_AFI_OT = "N" Then
                        ' The AFI/OT message is added to the observation text only when it is not
                        ' already there, so repeated saves don't stack copies. For example, "abc"
                        ' becomes "abc " followed by the message on the first save and stays
                        ' unchanged after that.
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then txt_OBS.Text = txt_OBS.Text & " " & Mensagem_AFI_OT

                        ' For "N", both boxes are marked, so the summary check below stops the
                        ' save. Any other non-blank route clears them, except a required box left
                        ' blank, and lets the save continue.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, " Verificar Número de Controle - AFI .", ErrorIconAlignment.MiddleLeft)
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "Verificar Número Ordem de Trabalho.", ErrorIconAlignment.MiddleLeft)
                        ' The message box is shown after both marks are set, so the user sees it
                        ' before the summary warning that follows.
                        MsgBox(Mensagem_AFI_OT, vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Else
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then txt_OBS.Text = txt_OBS.Text & " " & Mensagem_AFI_OT

                        ' A mark is cleared only when the box isn't both required and blank. For
                        ' example, with X_Obriga_OT True and the box empty, the mark from the
                        ' required check stays.
                        If Not (X_Obriga_OT And Trim(txt_Ordem_Trabalho.Text) = "") Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                        If Not (X_Obriga_AFI And Trim(txt_Nr_Controle.Text) = "") Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                        MsgBox(Mensagem_AFI_OT, vbExclamation + vbOKOnly, My.Application.Info.Title)
                    End If
                End If
            End If
            '--------------------------------------------------------------------------------------------------------------

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Any mark still set on the ErrorProvider stops the save here. Focus then moves to
                ' a marked control, and no database work has started yet.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '----------------------------------------------------------------------------------------'
            '  Fim - Verifica Campos Obrigatorios
            '----------------------------------------------------------------------------------------'

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            ' DoEvents again lets the status text appear before the write.
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            'REQUISICAO
            With TbRequisicao
                Dim data_sql As String = ""
                ' Opening with CD_REQUISICAO = 0 gives a dynamic, pessimistically locked cursor
                ' for adding a new row.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    data_sql = "SELECT * FROM DBO.TBL_REQUISICAO WHERE (CD_REQUISICAO = 0)"
                    .Open(data_sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    data_sql = String.Empty
                Else
                    ' An open recordset with a numeric code is reused as it stands, so its current
                    ' row is the one that gets updated. With a blank code it is reopened on the
                    ' same query for a new row.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .Close()
                        data_sql = "SELECT * FROM DBO.TBL_REQUISICAO WHERE (CD_REQUISICAO = 0)"
                        .Open(data_sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        data_sql = String.Empty
                    End If
                End If

                If Not IsNumeric(lbl_Cod.Text) Then
                    ' A new row takes the creating user and origin 0 just once. CD_USUARIOAT below
                    ' is rewritten on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_ENTIDADE").Value = txt_Cliente.Text
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
                .Fields("DS_REQUISITANTE").Value = txt_Requisitante.Text
                .Fields("DS_OBS").Value = txt_OBS.Text

                ' Only the first two characters of the operation text are stored. For example, "05
                ' - Compra" stores "05".
                .Fields("CD_OPERACAO").Value = Mid(cmb_Operacao.Text, 1, 2)

                ' Optional fields follow one rule: a value is written only when the box holds
                ' usable text, and otherwise DBNull is written, so an emptied box clears the
                ' stored value.
                If Trim(txt_OBS_Interna.Text) <> "" Then
                    .Fields("DS_OBS_INTERNA").Value = txt_OBS_Interna.Text
                Else
                    .Fields("DS_OBS_INTERNA").Value = DBNull.Value
                End If

                ' Numeric fields use IsNumeric as the test. Text such as "12a" is stored as DBNull
                ' rather than raising an error.
                If IsNumeric(txt_Centro_Custo.Text) Then
                    .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
                Else
                    .Fields("CD_CENTRO_CUSTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendedor.Text) Then
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                Else
                    .Fields("CD_VENDEDOR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Ordem_Producao.Text) Then
                    .Fields("CD_ORDEM_PRODUCAO").Value = txt_Ordem_Producao.Text
                Else
                    .Fields("CD_ORDEM_PRODUCAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Ordem_Servico.Text) Then
                    .Fields("CD_ORDEM_SERVICO").Value = txt_Ordem_Servico.Text
                Else
                    .Fields("CD_ORDEM_SERVICO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Gerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL").Value = txt_Conta_Gerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Funcionario.Text) Then
                    .Fields("CD_FUNCIONARIO").Value = txt_Funcionario.Text
                Else
                    .Fields("CD_FUNCIONARIO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Carteira.Text) Then
                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = DBNull.Value
                End If

                If IsNumeric(txt_FrPagto.Text) Then
                    .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                Else
                    .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Obra.Text) Then
                    .Fields("CD_OBRA").Value = txt_Obra.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value
                End If

                If IsNumeric(txt_TabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If

                ' CD_CONTA_CONTABIL is assigned again further down with a blank-only test. That
                ' later assignment runs last, so it decides the stored value.
                If IsNumeric(txt_Conta_Contabil.Text) Then
                    .Fields("CD_CONTA_CONTABIL").Value = txt_Conta_Contabil.Text
                Else
                    .Fields("CD_CONTA_CONTABIL").Value = DBNull.Value
                End If

                '-------------------------------------------------------------------------------------'
                '     Inicio - Campos Adicionais AFI / OT
                '-------------------------------------------------------------------------------------'
                If Trim(txt_Ordem_Trabalho.Text) <> "" Then
                    ' The work order and control number are free text, so any non-blank entry is
                    ' stored as typed.
                    .Fields("DS_ORDEM_TRABALHO").Value = txt_Ordem_Trabalho.Text
                Else
                    .Fields("DS_ORDEM_TRABALHO").Value = DBNull.Value
                End If

                If Trim(txt_Nr_Controle.Text) <> "" Then
                    .Fields("DS_NRO_CONTROLE").Value = txt_Nr_Controle.Text
                Else
                    .Fields("DS_NRO_CONTROLE").Value = DBNull.Value
                End If

                ' Any non-blank account text is written here, so this assignment replaces the
                ' value set by the IsNumeric test above.
                If Trim(txt_Conta_Contabil.Text) <> "" Then
                    .Fields("CD_CONTA_CONTABIL").Value = txt_Conta_Contabil.Text
                Else
                    .Fields("CD_CONTA_CONTABIL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Pedido.Text) Then
                    .Fields("CD_PEDIDO").Value = txt_Pedido.Text
                Else
                    .Fields("CD_PEDIDO").Value = DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor rather than from the
                ' local machine's clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' The launch date is copied from DT_EMISSAO in the same edit buffer, so it must
                ' come after DT_EMISSAO is assigned above.
                TbRequisicao.Fields("DT_HORA_LCTO").Value = TbRequisicao.Fields("DT_EMISSAO").Value
                ' Update writes the new or changed row. Any failure jumps to the Catch block,
                ' which cancels the pending edit.
                .Update()
            End With

            ' The success text is set right after Update returns, before the code is read back.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Not IsNumeric(lbl_Cod.Text) Then
                ' For a new row, the code is read back from the saved record. Once lbl_Cod is
                ' numeric, later saves take the update path instead of adding another row.
                lbl_Cod.Text = TbRequisicao.Fields("CD_REQUISICAO").Value
            End If
            'Passa o Codigo Deste Cadastro para o Modulo Principal.
            Codigo_Pesquisado = lbl_Cod.Text
            ' Localizar runs after Codigo_Pesquisado holds the saved code.
            Me.Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen. The pending edit or new row is cancelled only when the
            ' cursor is open and on a record, so the next save doesn't start inside a
            ' half-finished edit.
            If TbRequisicao.State = 1 AndAlso Not TbRequisicao.BOF AndAlso Not TbRequisicao.EOF Then TbRequisicao.CancelUpdate()

            ' The error text gets this method's name appended before it goes to Trata_Erros along
            ' with the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
