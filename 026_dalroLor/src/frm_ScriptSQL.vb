' Lets a user run free-form or preset T-SQL against the main ADO connection and keeps a record of
' each run. Picking an entry in cmb_Scripts fills txt_Script with a canned script, and one entry
' builds its script from live company and material data. The execute shortcut, which the Executar
' button also sends, leads to Executar_Script. That method checks the preset password, asks for
' confirmation, can strip GO lines, writes a history entry, runs the text between the shared
' transaction helpers and, only when the connection reports no errors, calls GravarLogAtualizacao
' to add an audit row over a separate ADO.NET connection. The two recordset fields are tied to
' ConexaoBd.CnBanco or filled at load and closed again in FormClosed.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Text.RegularExpressions
Public Class frm_ScriptSQL
    ''' <summary>
    ''' Recordset given the main connection and a client-side cursor in Load, then closed and
    ''' released in FormClosed.
    ''' </summary>
    Dim TbSQL As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load with this user's permissions for the form;
    ''' released in FormClosed.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Assigns icons from the main form's shared image list by fixed position, so reordering that
    ''' list changes which icon each button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Executar_SQL.Image = frm_Principal.img_Menus.Images.Item(20)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            ' Every handler in this form reports failures the same way: the exception text plus
            ' the running method's name, sent to Trata_Erros with this form's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one audit row for the script just run. It is called only after a successful
    ''' execution, and it uses its own ADO.NET connection to the log database, so it stays outside
    ''' the ADO transaction that ran the script.
    ''' </summary>
    Private Sub GravarLogAtualizacao()
        frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
        ' Lets the status bar repaint before the blocking database work starts.
        System.Windows.Forms.Application.DoEvents()

        Try

            ' Looks up this form's registered code; the generic helper is asked for a Long with 0
            ' as the second argument.
            Dim nCodigoFormulario As Long = retornarValorConsulta(Of Long)("SELECT CD_FORMULARIO FROM TBL_FORMULARIOS WHERE DS_NOMEFORM = 'frm_ScriptSQL'", 0, False)

            ' When the lookup gives 0 or less, for example because the form has no entry in
            ' TBL_FORMULARIOS, no log row is written and no message is shown.
            If nCodigoFormulario > 0 Then
                ' Using disposes the connection even if the insert throws, and the outer Catch
                ' then turns the error into a message.
                Using Cn_Connection As SqlConnection = New SqlConnection(Variaveis.StringConnAdoNetBancoLOG)

                Dim strSQL As New StringBuilder()
                strSQL.Append("INSERT INTO DBO.TBL_LOG ( ")
                strSQL.Append("           CD_USUARIO, CD_CHAVE_TABELA, CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DS_DATABASE_LOG, ")
                strSQL.Append("           DT_LOG, DS_CAMPO, DS_DADOS_ATUAIS, DS_DADOS_ANTERIORES, DS_TABELA, DS_LOGIN ")
                strSQL.Append("       ) ")
                strSQL.Append("VALUES (")
                ' User code and form code are numeric values placed straight into the text; the
                ' values that come from form text or user text go through parameters instead.
                strSQL.Append($"           {Variaveis.Codigo_Usuario}, 1, {nCodigoFormulario}, @DS_FORMULARIO, @DS_NOMEFORM, @DS_DATABASE_LOG, ")
                ' Timestamp comes from the server clock. Field name, previous-data placeholder and
                ' table label are fixed literals, and the key column is fixed at 1 just above.
                strSQL.Append("           GETDATE(), 'txt_Script', @DS_DADOS_ATUAIS, '-', 'SCRIPT_SQL', @DS_LOGIN ")
                strSQL.Append("       ) ")

                Cn_Connection.Open()

                Dim command As SqlCommand = New SqlCommand(strSQL.ToString(), Cn_Connection)
                ' The form's Name goes to DS_FORMULARIO and its caption (Text) goes to
                ' DS_NOMEFORM.
                command.Parameters.AddWithValue("@DS_FORMULARIO", Me.Name)
                command.Parameters.AddWithValue("@DS_NOMEFORM", Me.Text)
                command.Parameters.AddWithValue("@DS_DATABASE_LOG", ConexaoBd.CnBanco.DefaultDatabase)
                ' Only the first 5000 characters of the script are stored; a 12000-character
                ' script is logged as its characters 1 to 5000, and a shorter script is stored
                ' whole.
                command.Parameters.AddWithValue("@DS_DADOS_ATUAIS", Mid(txt_Script.Text, 1, 5000))
                command.Parameters.AddWithValue("@DS_LOGIN", frm_Principal.st_Usuario.Text)

                Call command.ExecuteNonQuery()
                ' Closing explicitly is redundant with End Using but harmless; the Using block
                ' would close the connection anyway.
                Call Cn_Connection.Close()
                End Using
            End If
        Catch ex As Exception
            ' A logging failure only shows a warning. By this point the script has already been
            ' run and finalized, so its effects remain without an audit row.
            Call MsgBox($"NÃO FOI POSSÍVEL GRAVAR LOG DE DADOS!{vbNewLine}Motivo: {ex.Message}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' Releases both recordsets and then unregisters the form through Libera_Form.
    ''' </summary>
    Private Sub frm_ScriptSQL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is ADO's open state; Close is called only then, because closing a recordset
            ' that is not open raises an error.
            If TbSQL.State = 1 Then
                TbSQL.Close()
            End If
            TbSQL = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            ' Runs after the recordsets are released, so any failure above skips it and goes to
            ' the Catch.
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central keyboard dispatcher: the configured exit key closes the form and the configured
    ''' print key runs the script, in both cases only when Shift is not held.
    ''' </summary>
    Private Sub frm_ScriptSQL_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift is Boolean, so comparing it with 0 tests that Shift is not pressed. And is
            ' used here, so both sides are evaluated.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                ' The execute button reaches this same path by sending the Cd_Imprimir key.
                Call Executar_Script()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form; it is a shared helper with the same name
    ''' used elsewhere.
    ''' </summary>
    Private Sub frm_ScriptSQL_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Set-up order: permissions first, then icons, toolbar hints, saved form settings and the
    ''' focus helper, then the recordset connection, and finally focus on the script box.
    ''' </summary>
    Private Sub frm_ScriptSQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Fills TbPermissoes for this form; the later steps may depend on the controls this
            ' helper enables or disables.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Deixa o Recordset pronto para uso.
            With TbSQL
                ' Binding the connection here lets later opens on TbSQL use the main database
                ' without passing a connection.
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor loads the rows locally, which gives a usable RecordCount.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Focus is set only when the box is editable, because Focus on a disabled control has
            ' no effect.
            If txt_Script.Enabled = True Then
                txt_Script.Focus()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Script_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Script.GotFocus
        ' Shows the hint text through the shared focus helper; the matching LostFocus handler
        ' calls SemFocus.
        Call ComFocus(Me, txt_Script, "Script SQL a Executar.", 0)
    End Sub

    Private Sub txt_Script_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Script.LostFocus
        Call SemFocus(Me, txt_Script, 1)
    End Sub

    ''' <summary>
    ''' Fills txt_Script with the text for the selected preset. Nothing is executed here; execution
    ''' waits for the execute key. Cases 1 to 5 lock the text box so the preset can't be edited,
    ''' while cases 0 and 6 to 9 leave it editable.
    ''' </summary>
    Private Sub cmb_Scripts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Scripts.SelectedIndexChanged

        Select Case (cmb_Scripts.SelectedIndex)

            ' Index 0 clears the box for free typing. It is also the only selection that skips the
            ' password check in Executar_Script.
            Case (0) 'Nenhum
                txt_Script.Text = ""
                txt_Script.Enabled = True

            Case (1) 'Atualizar Código Modelos Notas Vendas e Outras

                ' Each update is wrapped between DISABLE and ENABLE of that table's update
                ' trigger, so the trigger does not fire for these rows. Only rows with a null
                ' NR_CHAVE_NFE are changed, in both note tables.
                txt_Script.Text = "ALTER TABLE DBO.TBL_NOTAS_EMITIDAS DISABLE TRIGGER TRG_TBL_NOTAS_EMITIDAS_REGATUALIZAR " & vbNewLine &
                                  "UPDATE TBL_NOTAS_EMITIDAS SET CD_SINTEGRA = 1 WHERE NR_CHAVE_NFE IS NULL " & vbNewLine & 'ALTERA O MODELO APENAS PARA NOTAS QUE NAO FORAM EMITIDAS POR NFE (Modelo 1).
                                  "ALTER TABLE DBO.TBL_NOTAS_EMITIDAS ENABLE TRIGGER TRG_TBL_NOTAS_EMITIDAS_REGATUALIZAR " & vbNewLine & vbNewLine &
                                  "ALTER TABLE DBO.TBL_NOTAS_FATURAMENTO DISABLE TRIGGER TRG_TBL_NOTAS_FATURAMENTO_REGATUALIZAR " & vbNewLine &
                                  "UPDATE TBL_NOTAS_FATURAMENTO SET CD_SINTEGRA = 1 WHERE NR_CHAVE_NFE IS NULL " & vbNewLine & 'ALTERA O MODELO APENAS PARA NOTAS QUE NAO FORAM EMITIDAS POR NFE (Modelo 1).
                                  "ALTER TABLE DBO.TBL_NOTAS_FATURAMENTO ENABLE TRIGGER TRG_TBL_NOTAS_FATURAMENTO_REGATUALIZAR"

                ' Locked so the preset runs exactly as written.
                txt_Script.Enabled = False

            Case (2) 'Limpar Banco de Dados

                ' Wipes transactional data in a fixed order: item, parcel and detail tables are
                ' deleted before their header tables, and references to entities are nulled or
                ' pointed at entity 1 before TBL_ENTIDADES loses every row except CD_ENTIDADE 1.
                ' Where a table has a delete trigger, the delete is wrapped between DISABLE and
                ' ENABLE of that trigger. The DBCC CHECKIDENT lines at the end reseed identities:
                ' 0 for the listed tables and 1 for TBL_ENTIDADES, so new rows there continue
                ' after the kept entity. Keep any new statements in this parent-after-child order.
                txt_Script.Text = "DELETE FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS " & vbNewLine &
                                "DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_ORDEM_COMPRA " & vbNewLine &
                                "DELETE FROM DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA " & vbNewLine &
                                "DELETE FROM DBO.TBL_AVIACAO_AERONAVE " & vbNewLine &
                                "DELETE FROM DBO.TBL_AGENDA_COMPROMISSOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_ENTIDADES_CONTA_CONTABEIS " & vbNewLine &
                                "DELETE FROM DBO.TBL_ENTIDADES_DEPENDENTES " & vbNewLine &
                                "UPDATE TBL_EMPRESAS_FILIAIS SET CD_ENTIDADE = 1 " & vbNewLine &
                                "UPDATE TBL_USUARIOS SET CD_ENTIDADE = NULL " & vbNewLine &
                                "DELETE FROM DBO.TBL_TABELA_PRECOS_ITENS " & vbNewLine &
                                "DELETE FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED " & vbNewLine &
                                "UPDATE TBL_ENTIDADES SET CD_TABELA_PRECO = NULL " & vbNewLine &
                                "UPDATE TBL_ENTIDADES SET CD_VENDEDOR = NULL " & vbNewLine &
                                "UPDATE TBL_ENTIDADES SET CD_TRANSPORTADOR = NULL " & vbNewLine &
                                "DELETE FROM DBO.TBL_TABELA_PRECOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_TRANSPORTES_CONHECIMENTO_FRETE " & vbNewLine &
                                "DELETE FROM DBO.TBL_TRANSPORTES_CONHECIMENTO_FRETE_NOTAS_FISCAIS " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_RECIBO " & vbNewLine &
                                "DELETE FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA " & vbNewLine &
                                "DELETE FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA " & vbNewLine &
                                "DELETE FROM DBO.TBL_FRACIONAMENTO_PRODUCAO " & vbNewLine &
                                "DELETE FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES " & vbNewLine &
                                "DELETE FROM DBO.TBL_PEDIDOS_PARCELAS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_PEDIDOS_ITENS DISABLE TRIGGER TRG_TBL_PEDIDOS_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_PEDIDOS_ITENS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_PEDIDOS_ITENS ENABLE  TRIGGER TRG_TBL_PEDIDOS_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_PEDIDOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_AGROTOXICOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_AJUSTES_ESTOQUES " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_HISTORICO_MARKUP " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_MARGEM_ST_ESTADOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_CONTROLE_ENTREGAS " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_ESTOQUE " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_ESTOQUE_LOTES " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_FICHA_TECNICA " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_COTACAO_ITENS " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_COTACAO " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_SOLICITACAO " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE " & vbNewLine &
                                "ALTER TABLE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS DISABLE TRIGGER TRG_TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS ENABLE  TRIGGER TRG_TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS_REGDELETAR " & vbNewLine &
                                "ALTER TABLE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS DISABLE TRIGGER TRG_TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ENABLE TRIGGER TRG_TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO " & vbNewLine &
                                "DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS DISABLE TRIGGER TRG_TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS ENABLE TRIGGER TRG_TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_EMITIDAS_SERVICOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_EMITIDAS_PARCELAS " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_EMITIDAS_MENSAGENS " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO " & vbNewLine &
                                "ALTER TABLE DBO.TBL_NOTAS_EMITIDAS_ITENS DISABLE TRIGGER TRG_TBL_NOTAS_EMITIDAS_ITENS_REG_EXCLUIR " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_EMITIDAS_ITENS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_NOTAS_EMITIDAS_ITENS ENABLE TRIGGER TRG_TBL_NOTAS_EMITIDAS_ITENS_REG_EXCLUIR " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_EMITIDAS " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_NOTAS_FATURAMENTO_ITENS DISABLE TRIGGER TRG_TBL_NOTAS_FATURAMENTO_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_NOTAS_FATURAMENTO_ITENS ENABLE TRIGGER TRG_TBL_NOTAS_FATURAMENTO_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS DISABLE TRIGGER TRG_TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ENABLE TRIGGER TRG_TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_REGDELETAR " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER DISABLE TRIGGER TRG_TBL_FINANCEIRO_TITULOS_ARECEBER_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER ENABLE  TRIGGER TRG_TBL_FINANCEIRO_TITULOS_ARECEBER_REGDELETAR " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS DISABLE TRIGGER TRG_TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS ENABLE  TRIGGER TRG_TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS_REGDELETAR" & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS DISABLE TRIGGER TRG_TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS_REGDELETE " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS ENABLE TRIGGER TRG_TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS_REGDELETE " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_APAGAR DISABLE TRIGGER TRG_TBL_FINANCEIRO_TITULOS_APAGAR_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " & vbNewLine &
                                "ALTER TABLE DBO.TBL_FINANCEIRO_TITULOS_APAGAR ENABLE  TRIGGER TRG_TBL_FINANCEIRO_TITULOS_APAGAR_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_NOTAS_FATURAMENTO " & vbNewLine &
                                "ALTER TABLE DBO.TBL_ORDEM_SERVICO_SERVICOS DISABLE TRIGGER TRG_TBL_ORDEM_SERVICO_SERVICOS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORDEM_SERVICO_SERVICOS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_ORDEM_SERVICO_SERVICOS ENABLE  TRIGGER TRG_TBL_ORDEM_SERVICO_SERVICOS_REGDELETAR " & vbNewLine &
                                "ALTER TABLE DBO.TBL_ORDEM_SERVICO_ITENS DISABLE TRIGGER TRG_TBL_ORDEM_SERVICO_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORDEM_SERVICO_ITENS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_ORDEM_SERVICO_ITENS ENABLE  TRIGGER TRG_TBL_ORDEM_SERVICO_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORDEM_SERVICO " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORDEM_PRODUCAO " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORCAMENTOS_SERVICOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORCAMENTOS_PARCELAS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_ORCAMENTOS_ITENS DISABLE TRIGGER TRG_TBL_ORCAMENTOS_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORCAMENTOS_ITENS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_ORCAMENTOS_ITENS ENABLE  TRIGGER TRG_TBL_ORCAMENTOS_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_ORCAMENTOS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_REQUISICAO_ITENS DISABLE TRIGGER TRG_TBL_REQUISICAO_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_REQUISICAO_ITENS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_REQUISICAO_ITENS ENABLE TRIGGER TRG_TBL_REQUISICAO_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_REQUISICAO_SERVICOS " & vbNewLine &
                                "DELETE FROM DBO.TBL_REQUISICAO_CONTABILIZACAO " & vbNewLine &
                                "DELETE FROM DBO.TBL_REQUISICAO " & vbNewLine &
                                "DELETE FROM DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN " & vbNewLine &
                                "DELETE FROM DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS " & vbNewLine &
                                "DELETE FROM DBO.TBL_PDV_REDUCAO_Z " & vbNewLine &
                                "DELETE FROM DBO.TBL_PDV_PRE_VENDA_ITENS " & vbNewLine &
                                "DELETE FROM DBO.TBL_PDV_PRE_VENDA " & vbNewLine &
                                "DELETE FROM DBO.TBL_ENTIDADES_VEICULOS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_PDV_ITENS DISABLE TRIGGER TRG_TBL_PDV_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_PDV_ITENS " & vbNewLine &
                                "ALTER TABLE DBO.TBL_PDV_ITENS ENABLE TRIGGER TRG_TBL_PDV_ITENS_REGDELETAR " & vbNewLine &
                                "DELETE FROM DBO.TBL_PDV_DEMAIS_DOCUMENTOS " & vbNewLine &
                                "UPDATE TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET CD_PDV = NULL " & vbNewLine &
                                "DELETE FROM DBO.TBL_PDV " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS_FORNECEDOR " & vbNewLine &
                                "DELETE FROM DBO.TBL_MATERIAIS " & vbNewLine &
                                "UPDATE TBL_EMPRESAS_FILIAIS SET CD_CONTADOR = NULL " & vbNewLine &
                                "DELETE FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES " & vbNewLine &
                                "DELETE FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO " & vbNewLine &
                                "DELETE FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO_HISTORICO " & vbNewLine &
                                "DELETE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE > 1 " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_COMPRAS_SOLICITACAO, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_COMPRAS_COTACAO, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_COMPRAS_ORDEM_COMPRA, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_COMPRAS_NOTAFISCAL_ENTRADA, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_REQUISICAO, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_ORCAMENTOS, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_NOTAS_FATURAMENTO, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_NOTAS_EMITIDAS, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_FINANCEIRO_TITULOS_APAGAR, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_FINANCEIRO_TITULOS_ARECEBER, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS, RESEED, 0) " & vbNewLine &
                                "DBCC CHECKIDENT(TBL_ENTIDADES, RESEED, 1) "

                ' Locked, so the destructive preset can't be altered before it runs.
                txt_Script.Enabled = False

            Case (3) 'Atualizar Naturezas de Estoque dos Produtos por Empresa

                ' Builds one INSERT per material per company into TBL_MATERIAIS_CME_EMPRESA by
                ' reading the current data. The result is only placed in the text box to be run
                ' later. Loading_Inicia and Loading_Fim bracket the slow part.
                Dim strSQL As String = ""
                Dim TbAux As New ADODB.Recordset

                Call Loading_Inicia(False)

                'EMPRESAS

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresas."
                System.Windows.Forms.Application.DoEvents()

                With TbAux
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Companies in ascending code order; the generated INSERTs follow the same
                    ' order.
                    strSQL = "SELECT CD_EMPRESA FROM DBO.TBL_EMPRESAS ORDER BY CD_EMPRESA"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbAux, strSQL)
                    strSQL = String.Empty

                    ' With no companies, the box is neither cleared nor filled, so it keeps
                    ' whatever text it held before, and it is still locked below.
                    If .RecordCount > 0 Then

                        ' Cleared once, before the loop; every company then appends its rows to
                        ' the same text.
                        txt_Script.Text = ""

                        ' One inner recordset is reused for every company: it is closed and
                        ' reopened each time through the loop and released after it.
                        Dim TbAux2 As New ADODB.Recordset
                        TbAux2.ActiveConnection = ConexaoBd.CnBanco
                        TbAux2.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        While Not .EOF

                            'MATERIAIS POR EMPRESA

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Materiais."
                            System.Windows.Forms.Application.DoEvents()

                            With TbAux2
                                ' The recordset must be closed before Abrir_RecordSet can reopen
                                ' it with the next company's query.
                                If .State = 1 Then
                                    .Close()
                                End If

                                ' For the current company, each material's CD_CME_DUF and
                                ' CD_CME_FUF are mapped to that company's TBL_CME row whose
                                ' CD_CME_DUPLICADA equals them, or whose own CD_CME does when
                                ' CD_CME_DUPLICADA is null. No match gives NULL. The company code
                                ' is placed straight into the text.
                                strSQL = "SELECT CD_MATERIAL, " &
                                        "ISNULL((SELECT CD_CME FROM DBO.TBL_CME WHERE CD_EMPRESA = " & TbAux.Fields("CD_EMPRESA").Value & " AND ISNULL (CD_CME_DUPLICADA,CD_CME) = CD_CME_DUF),NULL) AS CD_CME_DUF, " &
                                        "ISNULL((SELECT CD_CME FROM DBO.TBL_CME WHERE CD_EMPRESA = " & TbAux.Fields("CD_EMPRESA").Value & " AND ISNULL(CD_CME_DUPLICADA,CD_CME) = CD_CME_FUF),NULL) AS CD_CME_FUF " &
                                        "FROM DBO.SEL_MATERIAIS ORDER BY CD_MATERIAL"

                                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbAux2, strSQL)
                                strSQL = String.Empty

                                ' A company with no materials adds nothing, and the loop moves on
                                ' to the next company.
                                If .RecordCount > 0 Then

                                    'GERA SCRIPT PARA ATUALIZAR NATUREZAS DE ESTOQUE NA TABELA TBL_MATERIAIS_CME_EMPRESA

                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Script Natureza Estoque - Empresa: " & TbAux.Fields("CD_EMPRESA").Value & "."
                                    System.Windows.Forms.Application.DoEvents()

                                    ' Each material becomes one line. For material 15 with a
                                    ' mapped DUF of 3, no FUF, company 2 and user 7, the line ends
                                    ' with VALUES (15, 15, 3, NULL, 2, 7, 7, GETDATE(),
                                    ' GETDATE()). CD_ITEM repeats the material code, and any value
                                    ' that is not numeric, such as DBNull, becomes the literal
                                    ' NULL.
                                    While Not .EOF
                                        'GERA SCRIPT/INSERT
                                        txt_Script.Text = txt_Script.Text &
                                        "INSERT INTO dbo.TBL_MATERIAIS_CME_EMPRESA " &
                                        "(CD_ITEM, " &
                                        "CD_MATERIAL, " &
                                        "CD_CME_DUF, " &
                                        "CD_CME_FUF, " &
                                        "CD_EMPRESA, " &
                                        "CD_USUARIO, " &
                                        "CD_USUARIOAT, " &
                                        "DT_CADASTRO, " &
                                        "DT_ATUALIZACAO) " &
                                        "VALUES (" &
                                        .Fields("CD_MATERIAL").Value & ", " &
                                        .Fields("CD_MATERIAL").Value & ", " &
                                        IIf(IsNumeric(.Fields("CD_CME_DUF").Value), .Fields("CD_CME_DUF").Value, "NULL") & ", " &
                                        IIf(IsNumeric(.Fields("CD_CME_FUF").Value), .Fields("CD_CME_FUF").Value, "NULL") & ", " &
                                        TbAux.Fields("CD_EMPRESA").Value & ", " &
                                        Codigo_Usuario & ", " &
                                        Codigo_Usuario & ", " &
                                        "GETDATE(), " &
                                        "GETDATE())" &
                                        vbNewLine
                                        ' Moves to the next material; without this the inner loop
                                        ' never reaches EOF.
                                        .MoveNext()
                                    End While

                                End If
                            End With

                            ' Advances the outer company recordset (the With here is TbAux again).
                            .MoveNext()
                        End While

                        ' Releases the reused inner recordset once all companies are done.
                        If TbAux2.State = 1 Then
                            TbAux2.Close()
                        End If
                        TbAux2 = Nothing

                    End If
                End With

                If TbAux.State = 1 Then
                    TbAux.Close()
                End If
                TbAux = Nothing

                ' Pairs with Loading_Inicia above. Neither call is inside a Try, so an exception
                ' in between leaves the loading state active.
                Call Loading_Fim(False)

                ' Locked, so the generated INSERTs run as built.
                txt_Script.Enabled = False

            Case (4) 'Ativar Entidades Cadastradas
                ' Sets X_ATIVO = 1 on every entity, with no filter.
                txt_Script.Text = "UPDATE DBO.TBL_ENTIDADES SET X_ATIVO = 1"
                txt_Script.Enabled = False

            Case (5) 'Limpa Tabela NCM

                ' The per-state NCM rows are deleted before the base NCM table.
                txt_Script.Text = " DELETE FROM DBO.TBL_MATERIAIS_NCM_ESTADO" & vbNewLine &
                    " DELETE FROM DBO.TBL_MATERIAIS_NCM"
                txt_Script.Enabled = False

            Case (6) 'Update Almoxarifados Conforme Configuração Filial

                ' Six UPDATE ... FROM statements (purchases, invoicing, PDV, other notes, stock
                ' counts, requisitions) copy each branch's CD_ALMOXARIFADO_PADRAO onto the items
                ' of documents issued by that branch. Only the PDV update is wrapped between
                ' DISABLE and ENABLE of its update trigger.
                txt_Script.Text =
                    "/**** COMPRAS ****/ " & vbNewLine &
                    "UPDATE " & vbNewLine &
                    "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & vbNewLine &
                    "SET " & vbNewLine &
                    "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ALMOXARIFADO =  DBO.TBL_EMPRESAS_FILIAIS.CD_ALMOXARIFADO_PADRAO " & vbNewLine &
                    "FROM " & vbNewLine &
                    "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA " & vbNewLine &
                    "ON  " & vbNewLine &
                    "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA " & vbNewLine &
                    "INNER JOIN  " & vbNewLine &
                    "DBO.TBL_EMPRESAS_FILIAIS  " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL = DBO.TBL_EMPRESAS_FILIAIS.CD_FILIAL " & vbNewLine &
                    "/**** FATURAMENTO ****/ " & vbNewLine &
                    "UPDATE " & vbNewLine &
                    "DBO.TBL_NOTAS_FATURAMENTO_ITENS " & vbNewLine &
                    "SET " & vbNewLine &
                    "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ALMOXARIFADO =  DBO.TBL_EMPRESAS_FILIAIS.CD_ALMOXARIFADO_PADRAO " & vbNewLine &
                    "FROM " & vbNewLine &
                    "DBO.TBL_NOTAS_FATURAMENTO_ITENS " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_NOTAS_FATURAMENTO " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_EMPRESAS_FILIAIS " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL = DBO.TBL_EMPRESAS_FILIAIS.CD_FILIAL " & vbNewLine &
                    "/**** PDV ****/ " & vbNewLine &
                    "ALTER TABLE TBL_PDV_ITENS DISABLE TRIGGER  TRG_TBL_PDV_ITENS_REGATUALIZAR " & vbNewLine &
                    "UPDATE " & vbNewLine &
                    "DBO.TBL_PDV_ITENS " & vbNewLine &
                    "SET " & vbNewLine &
                    "DBO.TBL_PDV_ITENS.CD_ALMOXARIFADO =  DBO.TBL_EMPRESAS_FILIAIS.CD_ALMOXARIFADO_PADRAO " & vbNewLine &
                    "FROM " & vbNewLine &
                    "DBO.TBL_PDV_ITENS " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_PDV " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_PDV.CD_PDV = DBO.TBL_PDV_ITENS.CD_PDV " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_EMPRESAS_FILIAIS " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_PDV.CD_FILIAL = DBO.TBL_EMPRESAS_FILIAIS.CD_FILIAL " & vbNewLine &
                    "ALTER TABLE TBL_PDV_ITENS ENABLE TRIGGER  TRG_TBL_PDV_ITENS_REGATUALIZAR " & vbNewLine &
                    "/**** OUTRAS NOTAS ****/ " & vbNewLine &
                    "UPDATE " & vbNewLine &
                    "DBO.TBL_NOTAS_EMITIDAS_ITENS " & vbNewLine &
                    "SET " & vbNewLine &
                    "DBO.TBL_NOTAS_EMITIDAS_ITENS.CD_ALMOXARIFADO =  DBO.TBL_EMPRESAS_FILIAIS.CD_ALMOXARIFADO_PADRAO " & vbNewLine &
                    "FROM " & vbNewLine &
                    "DBO.TBL_NOTAS_EMITIDAS_ITENS " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_NOTAS_EMITIDAS " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_NOTAS_EMITIDAS.CD_NOTA = DBO.TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_EMPRESAS_FILIAIS " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_NOTAS_EMITIDAS.CD_FILIAL = DBO.TBL_EMPRESAS_FILIAIS.CD_FILIAL " & vbNewLine &
                    "/**** CONTAGEM ESTOQUE ****/ " & vbNewLine &
                    "UPDATE " & vbNewLine &
                    "DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS " & vbNewLine &
                    "SET " & vbNewLine &
                    "DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_ALMOXARIFADO =  DBO.TBL_EMPRESAS_FILIAIS.CD_ALMOXARIFADO_PADRAO " & vbNewLine &
                    "FROM " & vbNewLine &
                    "DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_LANCAMENTO = DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_LANCAMENTO " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_EMPRESAS_FILIAIS " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_FILIAL = DBO.TBL_EMPRESAS_FILIAIS.CD_FILIAL " & vbNewLine &
                    "/**** REQUISICAO ****/ " & vbNewLine &
                    "UPDATE " & vbNewLine &
                    "DBO.TBL_REQUISICAO_ITENS " & vbNewLine &
                    "SET " & vbNewLine &
                    "DBO.TBL_REQUISICAO_ITENS.CD_ALMOXARIFADO =  DBO.TBL_EMPRESAS_FILIAIS.CD_ALMOXARIFADO_PADRAO " & vbNewLine &
                    "FROM " & vbNewLine &
                    "DBO.TBL_REQUISICAO_ITENS " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_REQUISICAO " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_REQUISICAO_ITENS.CD_REQUISICAO = TBL_REQUISICAO.CD_REQUISICAO " & vbNewLine &
                    "INNER JOIN " & vbNewLine &
                    "DBO.TBL_EMPRESAS_FILIAIS " & vbNewLine &
                    "ON " & vbNewLine &
                    "DBO.TBL_REQUISICAO.CD_FILIAL = DBO.TBL_EMPRESAS_FILIAIS.CD_FILIAL"

                ' Left editable so the user can trim or narrow the statements before running them.
                txt_Script.Enabled = True

            Case 7 'Update Alíquotas de FCP e FCP ST

                ' Recomputes FCP and FCP ST rates from stored amounts for items of four document
                ' types whose header DT_EMISSAO falls in the last six months.
                Dim consultaNota As New StringBuilder

                ' Both bounds are written as yyyyMMdd literals at midnight. Run on the 20th of a
                ' month, the range starts at midnight on the 20th six months earlier and ends at
                ' midnight on the 20th of this month.
                consultaNota.AppendLine($"DECLARE @dataPesquisaInicio AS DATETIME = '{DateTime.Now.AddMonths(-6).ToString("yyyyMMdd")}'")
                consultaNota.AppendLine($"DECLARE @dataPesquisaFim AS DATETIME = '{DateTime.Now.ToString("yyyyMMdd")}'")
                ' Each pair is a header table and its key column. The items table is always the
                ' header name plus _ITENS, so TBL_PEDIDOS is joined to TBL_PEDIDOS_ITENS on
                ' CD_PEDIDO.
                Dim tiposNota As List(Of List(Of String)) = New List(Of List(Of String)) From {
                    New List(Of String) From {"TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO"},
                    New List(Of String) From {"TBL_NOTAS_EMITIDAS", "CD_NOTA"},
                    New List(Of String) From {"TBL_PEDIDOS", "CD_PEDIDO"},
                    New List(Of String) From {"TBL_ORCAMENTOS", "CD_ORCAMENTO"}
                 }

                ' One UPDATE block is emitted per pair, four in total, each preceded by a blank
                ' line.
                For index As Integer = 0 To tiposNota.Count - 1
                    consultaNota.AppendLine("")
                    consultaNota.AppendLine("UPDATE ITEM")
                    consultaNota.AppendLine("SET")
                    ' The rate is the amount as a percentage of the ICMS base when both are
                    ' positive. An amount of 2 on a base of 100 gives 2. Otherwise the column
                    ' receives the amount itself, or 0 when it is null.
                    consultaNota.AppendLine("ITEM.AL_FCP =    IIF(ISNULL(ITEM.VL_FCP_ICMS, 0) > 0 AND ISNULL(ITEM.VL_BASE_ICMS, 0) > 0, (ITEM.VL_FCP_ICMS * 100) / ITEM.VL_BASE_ICMS, ISNULL(ITEM.VL_FCP_ICMS, 0)),")
                    ' The ST rate adds both FCP amounts over the ST base. Amounts of 3 and 2 on a
                    ' base of 250 give (5 * 100) / 250 = 2. When the guard fails, the column
                    ' receives VL_FCP_ST, or 0 when it is null.
                    consultaNota.AppendLine("ITEM.AL_FCP_ST = IIF(ISNULL(ITEM.VL_FCP_ST, 0) > 0 AND ISNULL(ITEM.VL_BASE_ICMS_SUBST, 0) > 0, (((ITEM.VL_FCP_ST + ITEM.VL_FCP_ICMS) * 100) / ITEM.VL_BASE_ICMS_SUBST), ISNULL(ITEM.VL_FCP_ST, 0))")

                    ' First and Last read the two entries of the pair: table name and key column.
                    consultaNota.AppendLine($"FROM {tiposNota(index).First} AS CABECALHO")
                    consultaNota.AppendLine($"INNER JOIN {tiposNota(index).First}_ITENS AS ITEM")
                    consultaNota.AppendLine($"ON CABECALHO.{tiposNota(index).Last} = ITEM.{tiposNota(index).Last}")
                    consultaNota.AppendLine("WHERE CABECALHO.DT_EMISSAO BETWEEN @dataPesquisaInicio and @dataPesquisaFim")
                Next

                ' Only shown in the box; nothing runs until the execute key.
                txt_Script.Text = consultaNota.ToString()
                txt_Script.Enabled = True

            Case 8 'atualiza Armamento Kardex Series

                ' Empties TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE, then walks every matching stock
                ' document item with a server-side cursor and calls
                ' SP_CALCULA_ESTOQUE_ARMAMENTO_SERIE once per row to rebuild it.
                Dim script As New StringBuilder

                ' The delete comes before the rebuild, so the procedure starts from an empty
                ' table.
                script.AppendLine("DELETE FROM TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE")
                script.AppendLine("")
                script.AppendLine("DECLARE @CD_ID INT;")
                script.AppendLine("DECLARE @CD_FILIAL INT;")
                script.AppendLine("DECLARE @CD_EMPRESA INT;")
                script.AppendLine("DECLARE @CD_LANCAMENTO INT;")
                script.AppendLine("DECLARE @CD_MATERIAL INT;")
                script.AppendLine("DECLARE @CD_ORIGEM INT;")
                script.AppendLine("DECLARE @DT_KARDEX DATETIME;")
                script.AppendLine("DECLARE @X_ESTOQUE_IMPORTACAO_DADOS BIT;")
                script.AppendLine("")
                script.AppendLine("-- Crie um cursor para percorrer os registros")
                ' The cursor source is a UNION ALL of nine item queries. Each one tags its rows
                ' with its own constant CD_ORIGEM and a stock flag taken from the nature, from the
                ' configuration table or, for stock counts, a fixed 1.
                script.AppendLine("DECLARE CursorRegistros CURSOR FOR")
                script.AppendLine("SELECT CD_ID, CD_FILIAL, CD_EMPRESA, CD_LANCAMENTO, CD_MATERIAL, CD_ORIGEM, DT_KARDEX, X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine("FROM (")
                script.AppendLine("    --Origem para nota de compra, (Nota de Entrada)")
                ' DT_KARDEX is GETDATE() for every branch, so each rebuilt entry is stamped with
                ' the run time, not the document date.
                script.AppendLine("    SELECT ITEM.CD_ID, CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_ENTRADA AS CD_LANCAMENTO, ITEM.CD_MATERIAL, 1 AS CD_ORIGEM, GETDATE() AS DT_KARDEX, NATUREZA.X_ESTOQUE AS X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine("    FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA AS CABECALHO WITH (NOLOCK)")
                script.AppendLine("    INNER JOIN TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS AS ITEM WITH (NOLOCK) ON CABECALHO.CD_ENTRADA = ITEM.CD_ENTRADA")
                script.AppendLine("    INNER JOIN TBL_CME AS NATUREZA WITH (NOLOCK) ON ITEM.CD_CME = NATUREZA.CD_CME")
                script.AppendLine("")
                script.AppendLine("    UNION ALL")
                script.AppendLine("")
                script.AppendLine("    --Origem para nota de compra, (Outras Nota de Entrada)")
                script.AppendLine("    SELECT ITEM.CD_ID, CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_NOTA AS CD_LANCAMENTO, ITEM.CD_MATERIAL, 2 AS CD_ORIGEM, GETDATE() AS DT_KARDEX, NATUREZA.X_ESTOQUE AS X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine(vbTab & "FROM TBL_NOTAS_EMITIDAS AS CABECALHO WITH (NOLOCK)")
                script.AppendLine(vbTab & "INNER JOIN TBL_NOTAS_EMITIDAS_ITENS AS ITEM WITH (NOLOCK) ON CABECALHO.CD_NOTA = ITEM.CD_NOTA")
                ' The inner join to TBL_TIPO_DOCUMENTOS drops note items whose header has no
                ' matching document type, although no column of it is selected.
                script.AppendLine(vbTab & "INNER JOIN TBL_TIPO_DOCUMENTOS AS DOCUMENTO WITH (NOLOCK) ON CABECALHO.CD_TIPODOCUMENTO = DOCUMENTO.CD_TIPODOCUMENTO")
                script.AppendLine(vbTab & "INNER JOIN TBL_CME AS NATUREZA WITH (NOLOCK) ON ITEM.CD_CME = NATUREZA.CD_CME")
                script.AppendLine("")
                script.AppendLine("    UNION ALL")
                script.AppendLine("")
                script.AppendLine("    --Origem para produto produzido, (ordem de produção produzido)")
                ' Production and requisition branches take the stock flag from their configuration
                ' tables. Production matches on company and branch, requisition on branch only.
                script.AppendLine(vbTab & "SELECT ITEM.CD_ID, CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_ENTRADA AS CD_LANCAMENTO, ITEM.CD_MATERIAL, 4 AS CD_ORIGEM, GETDATE() AS DT_KARDEX, CONFIGURACAO.X_VALIDA_ESTOQUE AS X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine(vbTab & "FROM TBL_ORDEM_PRODUCAO AS CABECALHO WITH (NOLOCK)")
                script.AppendLine(vbTab & "INNER JOIN TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO AS ITEM WITH (NOLOCK) ON CABECALHO.CD_ENTRADA = ITEM.CD_ENTRADA")
                script.AppendLine(vbTab & "INNER JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO AS CONFIGURACAO WITH (NOLOCK) ON CABECALHO.CD_EMPRESA = CONFIGURACAO.CD_EMPRESA AND CABECALHO.CD_FILIAL = CONFIGURACAO.CD_FILIAL")
                script.AppendLine("")
                script.AppendLine("    UNION ALL")
                script.AppendLine("")
                script.AppendLine("    --Origem para requisição, (requisição de entrada)")
                script.AppendLine(vbTab & "SELECT ITEM.CD_ID, CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_REQUISICAO AS CD_LANCAMENTO, ITEM.CD_MATERIAL, 50 AS CD_ORIGEM, GETDATE() AS DT_KARDEX, CONFIGURACAO.X_VALIDA_ESTOQUE AS X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine(vbTab & "FROM TBL_REQUISICAO AS CABECALHO WITH (NOLOCK)")
                script.AppendLine(vbTab & "INNER JOIN TBL_REQUISICAO_ITENS AS ITEM WITH (NOLOCK) ON CABECALHO.CD_REQUISICAO = ITEM.CD_REQUISICAO")
                script.AppendLine(vbTab & "INNER JOIN TBL_CONFIGURACOES_REQUISICAO AS CONFIGURACAO WITH (NOLOCK) ON CABECALHO.CD_FILIAL = CONFIGURACAO.CD_FILIAL")
                script.AppendLine("")
                script.AppendLine("    UNION ALL")
                script.AppendLine("")
                script.AppendLine("    --Origem para nota de venda, (nota de venda)")
                script.AppendLine(vbTab & "SELECT ITEM.CD_ID, CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_LANCAMENTO AS CD_LANCAMENTO, ITEM.CD_MATERIAL, 41 AS CD_ORIGEM, GETDATE() AS DT_KARDEX, NATUREZA.X_ESTOQUE AS X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine(vbTab & "FROM TBL_NOTAS_FATURAMENTO AS CABECALHO WITH (NOLOCK)")
                script.AppendLine(vbTab & "INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS AS ITEM WITH (NOLOCK) ON CABECALHO.CD_LANCAMENTO = ITEM.CD_LANCAMENTO")
                script.AppendLine(vbTab & "INNER JOIN TBL_CME AS NATUREZA WITH (NOLOCK) ON ITEM.CD_CME = NATUREZA.CD_CME")
                script.AppendLine("")
                script.AppendLine("    UNION ALL")
                script.AppendLine("")
                script.AppendLine("    --Origem para requisição, (requisição de saida)")
                script.AppendLine(vbTab & "SELECT ITEM.CD_ID, CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_REQUISICAO AS CD_LANCAMENTO, ITEM.CD_MATERIAL, 42 AS CD_ORIGEM, GETDATE() AS DT_KARDEX, CONFIGURACAO.X_VALIDA_ESTOQUE AS X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine(vbTab & "FROM TBL_REQUISICAO AS CABECALHO WITH (NOLOCK)")
                script.AppendLine(vbTab & "INNER JOIN TBL_REQUISICAO_ITENS AS ITEM WITH (NOLOCK) ON CABECALHO.CD_REQUISICAO = ITEM.CD_REQUISICAO")
                script.AppendLine(vbTab & "INNER JOIN TBL_CONFIGURACOES_REQUISICAO AS CONFIGURACAO WITH (NOLOCK) ON CABECALHO.CD_FILIAL = CONFIGURACAO.CD_FILIAL")
                script.AppendLine("")
                script.AppendLine("    UNION ALL")
                script.AppendLine("")
                script.AppendLine("    --Origem para nota de venda, (Outras Nota de Saidas)")
                script.AppendLine(vbTab & "SELECT ITEM.CD_ID, CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_NOTA AS CD_LANCAMENTO, ITEM.CD_MATERIAL, 43 AS CD_ORIGEM, GETDATE() AS DT_KARDEX, NATUREZA.X_ESTOQUE AS X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine(vbTab & "FROM TBL_NOTAS_EMITIDAS AS CABECALHO WITH (NOLOCK)")
                script.AppendLine(vbTab & "INNER JOIN TBL_NOTAS_EMITIDAS_ITENS AS ITEM WITH (NOLOCK) ON CABECALHO.CD_NOTA = ITEM.CD_NOTA")
                script.AppendLine(vbTab & "INNER JOIN TBL_TIPO_DOCUMENTOS AS DOCUMENTO WITH (NOLOCK) ON CABECALHO.CD_TIPODOCUMENTO = DOCUMENTO.CD_TIPODOCUMENTO")
                script.AppendLine(vbTab & "INNER JOIN TBL_CME AS NATUREZA WITH (NOLOCK) ON ITEM.CD_CME = NATUREZA.CD_CME")
                script.AppendLine("")
                script.AppendLine("    UNION ALL")
                script.AppendLine("")
                script.AppendLine("    --Origem para produto consumo, (ordem de produção consumo)")
                script.AppendLine(vbTab & "SELECT ITEM.CD_ID, CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_ENTRADA AS CD_LANCAMENTO, ITEM.CD_MATERIAL, 46 AS CD_ORIGEM, GETDATE() AS DT_KARDEX, CONFIGURACAO.X_VALIDA_ESTOQUE AS X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine(vbTab & "FROM TBL_ORDEM_PRODUCAO AS CABECALHO WITH (NOLOCK)")
                script.AppendLine(vbTab & "INNER JOIN TBL_ORDEM_PRODUCAO_CONSUMO AS ITEM WITH (NOLOCK) ON CABECALHO.CD_ENTRADA = ITEM.CD_ENTRADA")
                script.AppendLine(vbTab & "INNER JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO AS CONFIGURACAO WITH (NOLOCK) ON CABECALHO.CD_EMPRESA = CONFIGURACAO.CD_EMPRESA AND CABECALHO.CD_FILIAL = CONFIGURACAO.CD_FILIAL")
                script.AppendLine("")
                script.AppendLine("    UNION ALL")
                script.AppendLine("")
                script.AppendLine("    --Origem para contagem de estoque, (contagem de estoque)")
                script.AppendLine(vbTab & "SELECT ITEM.CD_ID, CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_LANCAMENTO AS CD_LANCAMENTO, ITEM.CD_MATERIAL, 100 AS CD_ORIGEM, GETDATE() AS DT_KARDEX, 1 AS X_ESTOQUE_IMPORTACAO_DADOS")
                script.AppendLine(vbTab & "FROM TBL_MATERIAIS_CONTAGEM_ESTOQUE AS CABECALHO WITH (NOLOCK)")
                script.AppendLine(vbTab & "INNER JOIN TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS AS ITEM WITH (NOLOCK) ON CABECALHO.CD_LANCAMENTO = ITEM.CD_LANCAMENTO")
                script.AppendLine(") AS Registros")
                script.AppendLine("")
                script.AppendLine("-- Abra o cursor")
                script.AppendLine("OPEN CursorRegistros;")
                script.AppendLine("")
                script.AppendLine("-- Inicie o loop para percorrer os registros")
                ' Standard cursor loop: one fetch before the loop, then another at the end of each
                ' pass, until @@FETCH_STATUS is no longer 0.
                script.AppendLine("FETCH NEXT FROM CursorRegistros INTO @CD_ID, @CD_FILIAL, @CD_EMPRESA, @CD_LANCAMENTO, @CD_MATERIAL, @CD_ORIGEM, @DT_KARDEX, @X_ESTOQUE_IMPORTACAO_DADOS;")
                script.AppendLine("")
                script.AppendLine("WHILE @@FETCH_STATUS = 0")
                script.AppendLine("BEGIN")
                ' The eight arguments are passed by position, so their order must match the
                ' procedure's parameter list.
                script.AppendLine("    EXEC SP_CALCULA_ESTOQUE_ARMAMENTO_SERIE")
                script.AppendLine("        @CD_ID,")
                script.AppendLine("        @CD_FILIAL,")
                script.AppendLine("        @CD_EMPRESA,")
                script.AppendLine("        @CD_LANCAMENTO,")
                script.AppendLine("        @CD_MATERIAL,")
                script.AppendLine("        @CD_ORIGEM,")
                script.AppendLine("        @DT_KARDEX,")
                script.AppendLine("        @X_ESTOQUE_IMPORTACAO_DADOS;")
                script.AppendLine("")
                script.AppendLine("    -- Vá para o próximo registro")
                script.AppendLine("    FETCH NEXT FROM CursorRegistros INTO @CD_ID, @CD_FILIAL, @CD_EMPRESA, @CD_LANCAMENTO, @CD_MATERIAL, @CD_ORIGEM, @DT_KARDEX, @X_ESTOQUE_IMPORTACAO_DADOS;")
                script.AppendLine("END")
                script.AppendLine("")
                script.AppendLine("-- Feche e libere o cursor")
                ' Closing and deallocating at the end allows the same cursor name to be declared
                ' again on a later run.
                script.AppendLine("CLOSE CursorRegistros;")
                script.AppendLine("DEALLOCATE CursorRegistros;")

                txt_Script.Text = script.ToString
                ' Left editable, so the user can adjust the script before running it.
                txt_Script.Enabled = True
            Case 9

                Dim script As New StringBuilder

                ' Fills CD_REGISTRO_ARMAMENTO_CD_CODIGO on invoice items whose material has
                ' CD_CONTROLE_ARMAMENTO = 2, matching the registry by the note's client and the
                ' item's CD_REGISTRO_ARMAMENTO.
                script.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO_ITENS")
                script.AppendLine("SET CD_REGISTRO_ARMAMENTO_CD_CODIGO = ARMAMENTO.CD_CODIGO")
                script.AppendLine("FROM TBL_NOTAS_FATURAMENTO_ITENS AS ITEM")
                script.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO AS CABECALHO ON CABECALHO.CD_LANCAMENTO = ITEM.CD_LANCAMENTO")
                script.AppendLine("INNER JOIN TBL_MATERIAIS AS MATERIAL ON ITEM.CD_MATERIAL = MATERIAL.CD_MATERIAL AND MATERIAL.CD_CONTROLE_ARMAMENTO = 2")
                script.AppendLine("INNER JOIN TBL_REGISTRO_ARMAMENTO AS ARMAMENTO ON CABECALHO.CD_CLIENTE = ARMAMENTO.CD_CLIENTE AND ITEM.CD_REGISTRO_ARMAMENTO = ARMAMENTO.CD_MATERIAL")
                ' Only notes with CD_STATUS = 2 are affected.
                script.AppendLine("WHERE CABECALHO.CD_STATUS = 2;")

                txt_Script.Text = script.ToString
                txt_Script.Enabled = True
        End Select

    End Sub

    Private Sub txt_Senha_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Senha.GotFocus
        ' Same focus-hint helper as the script box, with a password prompt.
        Call ComFocus(Me, txt_Senha, "Digite sua Senha.", 0)
    End Sub

    Private Sub txt_Senha_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Senha.LostFocus
        Call SemFocus(Me, txt_Senha, 1)
    End Sub

    ''' <summary>
    ''' Runs whatever is in txt_Script as one command on the main connection. On any exception it
    ''' tries to cancel the transaction and then reports the error.
    ''' </summary>
    Private Sub Executar_Script()

        Try

            ' An empty or whitespace-only script returns silently, with no confirmation and no
            ' log.
            If Trim(txt_Script.Text) = "" Then
                Exit Sub
            End If

            ' Any selection other than 0 needs the preset password, including index -1 when
            ' nothing is selected. A blank or different password stops here with focus moved to
            ' the password box.
            If cmb_Scripts.SelectedIndex <> 0 AndAlso (Trim(txt_Senha.Text) = "" Or txt_Senha.Text <> "<SENHA_SCRIPT_PADRAO>") Then
                MsgBox("A Senha do Script Padrão deve ser Informada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                txt_Senha.Focus()
                Exit Sub
            End If

            ' DefaultButton2 makes No the default, so pressing Enter on the prompt cancels.
            If MsgBox("Confirma Executar Script SQL?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Executando Script."
            Application.DoEvents()
            Dim nQuery As String = ""


            ' By default the text runs unchanged.
            nQuery = txt_Script.Text

            ' With X_DatabaseComparer checked, the text is adjusted for a single ADO Execute,
            ' which sends everything as one batch.
            If X_DatabaseComparer.Checked Then
                ' Removes lines that hold only GO, with optional spaces or tabs around it, before
                ' the end of the line. Multiline makes ^ and $ apply per line, and the lookahead
                ' leaves the line break itself in place. The match is case-sensitive, so a line
                ' reading go stays.
                nQuery = Regex.Replace(txt_Script.Text, "^[ \t]*GO[ \t]*(?=\r?$)", "", RegexOptions.Multiline)
                ' Every sp_rename in the text becomes exec sp_rename, because inside a single
                ' batch a procedure call that is not the first statement needs EXEC.
                nQuery = Replace(nQuery, "sp_rename", "exec sp_rename")
            End If

            Dim Ds_Historico As String = String.Empty

            ' The history entry holds the text that will actually run, after any GO and sp_rename
            ' changes, in square brackets.
            Ds_Historico = "COMANDO EXECUTADO NA ATUALIZAÇÃO DE SCRIPT " & "[" & nQuery & "]"

            ' The history write has its own Try, so a failure there is reported but does not stop
            ' the script from running.
            Try

                Call Gravar_Historico_Erros(Ds_Historico, Me.Name)

            Catch ex As Exception
                Call Trata_Erros(ex.Message & Ds_Historico & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try

            ' When the transaction can't be started, the method returns and nothing is executed.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            ' Runs the whole text as one command on the shared connection. A provider error raises
            ' an exception, which leads to the Catch and Transacao_Cancelar.
            Call ConexaoBd.CnBanco.Execute(nQuery)

            ' When finalizing fails, the method returns before the error check, so no success
            ' message and no audit row.
            If Transacao_Finalizar(Me) = False Then Exit Sub

            ' Each entry in the connection's Errors collection is shown in its own message box,
            ' and the audit log is skipped.
            If ConexaoBd.CnBanco.Errors.Count > 0 Then
                For i As Integer = 0 To ConexaoBd.CnBanco.Errors.Count - 1
                    Call MsgBox(ConexaoBd.CnBanco.Errors.Item(i).Description)
                Next
            Else
                ' The audit row is written only on this path, after the transaction has been
                ' finalized.
                GravarLogAtualizacao()
                MsgBox("Comando Executado com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' Any error from the cancel itself is swallowed, so the original exception is the one
            ' reported.
            Try
                Call Transacao_Cancelar(Me)
            Catch ex2 As Exception
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key configured as Cd_Imprimir, so a click takes the same route as the keyboard
    ''' shortcut handled in KeyDown.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar_SQL.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the configured exit key, which KeyDown turns into Me.Close.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Sends the configured help key. KeyDown in this form does not handle that key, so any
            ' response has to come from elsewhere.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Sets the shared form name before the log search form is opened, so it is already in
        ' place when Centra_Pesquisa shows frm_PesqLog_Alteracoes.
        Variaveis.frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

End Class
