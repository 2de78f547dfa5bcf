' Edits the service line items of the requisition open in frm_Requisicao. The toolbar routines
' (Alterar, Cancelar, Excluir, Gravar, Localizar, Novo) all share the ADO recordset
' TbRequisicaoServicos. Gravar writes the on-screen fields into TBL_REQUISICAO_SERVICOS and then
' reloads the saved item through Localizar, which reads SEL_REQUISICAO_SERVICOS and fills the
' controls. Codigo_Pesquisado carries the item number into Localizar and is reset to 0 after each
' query, so it must be set before every call. Header status 2 blocks changes, and status 3 blocks
' them unless X_Altera_Requisicao_Parcial is True.
Imports Mivorio.Business
Imports System.Data.SqlClient
Imports System.Math
Imports Mivorio.Business.Helper
Imports nMivorio.TabOrder
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Partial Public Class frm_Requisicao_Servicos
    Inherits System.Windows.Forms.Form

    ' Commands of Novo/Gravar/Controla_Botoes: 0 new (button), 1 empty form, 2 after delete, 3 edit, 4 record shown.
    Private Enum Tipo_Operacao As Byte
        Adicionando = 0
        Cancelando = 1
        Excluindo = 2
        Alterando = 3
        ''' <summary>
        ''' Localizar passes Finalizando after every lookup, whether or not a row came back.
        ''' </summary>
        Finalizando = 4
    End Enum

#Region "Botoes da Toolbar"
    Private Sub Alterar()
        Try
            ' A non-numeric header status makes CDbl throw, so the Catch reports the error through
            ' Trata_Erros instead of allowing the edit.
            If CDbl(frm_Requisicao.ed_Status.Text) = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_Requisicao.lbl_Cod.Text & " FINALIZADO." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Status 3 blocks editing only when X_Altera_Requisicao_Parcial is False.
            If X_Altera_Requisicao_Parcial = False Then
                If CDbl(frm_Requisicao.ed_Status.Text) = 3 Then
                    MsgBox("LANÇAMENTO PARCIALMENTE FINALIZADO!" & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES DE ACORDO COM AS CONFIGURAÇÕES DO USUÁRIO.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' The status checks come before this test, so their messages appear even when the
            ' Editar button is disabled.
            If btn_Editar.Enabled = False Then Exit Sub

            ' The check uses the item's registration date; when it returns False, the buttons keep
            ' their current state.
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub

            Controla_Botoes(Tipo_Operacao.Alterando)
            If txt_Servico.Enabled Then txt_Servico.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric lbl_ID means the item already exists, so it is re-read by ed_Item through
            ' Localizar, discarding unsaved edits. Otherwise the unsaved entry goes through
            ' Type_Cast and the Cancelando button state.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(Tipo_Operacao.Cancelando)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status text paint before the confirmation box blocks the thread.
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Serviço : " & lbl_Servico.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Loading_Inicia(False)
                ' The row is identified by requisition and item; Val turns text that is not a
                ' number into 0. For example, "15" and "3" give (CD_REQUISICAO = 15) AND (CD_ITEM
                ' = 3).
                Deleta_Dados("TBL_REQUISICAO_SERVICOS", "(CD_REQUISICAO = " & Val(ed_Requisicao.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Linha_Atual is lowered by one to follow the removed row.
                Linha_Atual = Linha_Atual - 1

                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Totals are recomputed on both paths: after a real delete and after cancelling an
            ' unsaved entry.
            Carrega_Totais_Itens()

            ' Excluindo makes Novo close the recordset, so the next Gravar takes the State = 0
            ' branch and opens a fresh empty one.
            Novo(Tipo_Operacao.Excluindo)
            If txt_Servico.Enabled Then txt_Servico.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab keystroke that moves focus off the current control before the fields
            ' are checked.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check only marks its control in frm_Principal.ErrorProvider. Nothing
            ' exits here, so every invalid field is flagged in one pass.
            If IsNumeric(txt_Servico.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If txt_VlUnitario.Text <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            If txt_NrQuantidade.Text <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            ' The day-limit check runs only when the emission date parses as a date.
            If IsDate(ed_DtEmissao.Text) Then
                If Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) = False Then Exit Sub
            End If

            ' Any marked control stops the save before the database is touched, and Seta_Foco_Erro
            ' moves focus to a flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '===================================================
            Formata_Campos()
            '===================================================

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim Txt_SQL As String = ""
            With TbRequisicaoServicos
                ' State 0 is a closed recordset. The query on CD_REQUISICAO = 0 opens the table's
                ' columns for AddNew. In Open, 2 and 2 are the ADO values adOpenDynamic and
                ' adLockPessimistic.
                If .State = 0 Then
                    Txt_SQL = "SELECT * FROM DBO.TBL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = 0)"
                    .Open(Txt_SQL, , 2, 2)
                    Txt_SQL = String.Empty
                Else
                    ' When a new item is being added, the recordset is reopened on the table. An
                    ' existing item is instead updated through the recordset Localizar left open
                    ' on SEL_REQUISICAO_SERVICOS, positioned on that item.
                    If IsNumeric(lbl_ID.Text) = False Then
                        .Close()
                        Txt_SQL = "SELECT * FROM DBO.TBL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = 0)"
                        .Open(Txt_SQL, , 2, 2)
                        Txt_SQL = String.Empty
                    End If
                End If

                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()

                    ' CD_USUARIO is written only on insert, while CD_USUARIOAT below is rewritten
                    ' on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    ' The next item number comes from CD_ITEM within the header requisition
                    ' (frm_Requisicao.lbl_Cod). This is the same value Carrega_Dados_Cabecalho
                    ' copies into ed_Requisicao, which is written to CD_REQUISICAO.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_REQUISICAO_SERVICOS", "CD_REQUISICAO = " & Val(frm_Requisicao.lbl_Cod.Text))
                End If
                .Fields("CD_REQUISICAO").Value = ed_Requisicao.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_SERVICO").Value = txt_Servico.Text
                .Fields("DS_SERVICO").Value = lbl_Servico.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)

                ' Optional fields are stored as DBNull when they are empty or do not parse, rather
                ' than as empty text.
                If IsNumeric(txt_Tecnico.Text) Then
                    .Fields("CD_TECNICO").Value = txt_Tecnico.Text
                Else
                    .Fields("CD_TECNICO").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                If IsDate(txt_HrFim.Text) Then
                    .Fields("HR_FIM").Value = txt_HrFim.Text
                Else
                    .Fields("HR_FIM").Value = DBNull.Value
                End If

                If IsDate(txt_Hora_Inicio.Text) Then
                    .Fields("HR_INICIO").Value = txt_Hora_Inicio.Text
                Else
                    .Fields("HR_INICIO").Value = DBNull.Value
                End If

                ' The update timestamp comes from the server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(lbl_ID.Text) = False Then
                ' After an insert, CD_ID is read back from the row just updated, so lbl_ID marks
                ' the form as holding a saved item.
                lbl_ID.Text = TbRequisicaoServicos.Fields("CD_ID").Value

                Codigo_Pesquisado = ed_Item.Text
                ' Both branches reload the item by ed_Item. Localizar closes and reopens the
                ' recordset, so it reflects the stored values.
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Carrega_Totais_Itens()

            If X_Novo_Registro_Item = True Then
                ' When X_Novo_Registro_Item is True, the key mapped to Cd_Novo is sent to start
                ' the next entry straight away.
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate is attempted only when the recordset is open (State 1) and positioned
            ' on a record, so a failed write does not leave a pending edit.
            If TbRequisicaoServicos.State = 1 AndAlso Not TbRequisicaoServicos.BOF AndAlso Not TbRequisicaoServicos.EOF Then TbRequisicaoServicos.CancelUpdate()
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Localizar()
        Try
            ' 0 means no item was requested, so nothing is loaded.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Txt_SQL As String
            With TbRequisicaoServicos
                If .State = 1 Then .Close()

                ' Filters by the header requisition and the requested item. For example, header 15
                ' and Codigo_Pesquisado 3 select CD_REQUISICAO = 15 AND CD_ITEM = 3.
                Txt_SQL = "SELECT * FROM DBO.SEL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = " & Val(frm_Requisicao.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Txt_SQL, , 2, 2)
                ' Resetting here forces each caller to set Codigo_Pesquisado again before the next
                ' lookup.
                Codigo_Pesquisado = 0
                Txt_SQL = String.Empty

                ' With no matching row, the controls stay as Type_Cast left them and only the
                ' buttons and loading indicator are updated.
                If .RecordCount <= 0 Then
                    Controla_Botoes(Tipo_Operacao.Finalizando)
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each control is filled only when its field holds a number or date. A null or
                ' unparseable value leaves the control untouched.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_SERVICO").Value) Then txt_Servico.Text = .Fields("CD_SERVICO").Value
                If IsNumeric(.Fields("CD_TECNICO").Value) Then txt_Tecnico.Text = .Fields("CD_TECNICO").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                If IsNumeric(.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = .Fields("VL_TOTAL").Value

                If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDate(.Fields("HR_FIM").Value) = True Then
                    ' Only the time part is shown, so a stored 1900-01-01 08:30 displays as
                    ' 08:30:00.
                    txt_HrFim.Text = Format(CDate(.Fields("HR_FIM").Value), "HH:mm:ss")
                End If

                If IsDate(.Fields("HR_INICIO").Value) = True Then
                    txt_Hora_Inicio.Text = Format(.Fields("HR_INICIO").Value, "HH:mm:ss")
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                '=========================================================================================================
                'Carrega Relacionamentos Diretos
                '=========================================================================================================
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                '=========================================================================================================

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_SERVICO").Value) = False Then lbl_Servico.Text = .Fields("DS_SERVICO").Value
                If IsDBNull(.Fields("DS_UNIDADE").Value) = False Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                If IsDBNull(.Fields("DS_TECNICO").Value) = False Then lbl_Tecnico.Text = .Fields("DS_TECNICO").Value

            End With

            ' The header fields and item totals are refreshed after every successful load, so the
            ' form matches frm_Requisicao.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Controla_Botoes(Tipo_Operacao.Finalizando)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(Comando As Byte)
        Try
            ' Uses the same status gating as Alterar but exits silently, because Excluir also
            ' calls this after its own messages.
            If CDbl(frm_Requisicao.ed_Status.Text) = 2 Then
                Exit Sub
            End If

            If X_Altera_Requisicao_Parcial = False Then
                If CDbl(frm_Requisicao.ed_Status.Text) = 3 Then
                    Exit Sub
                End If
            End If

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Only the toolbar path (Adicionando) checks btn_Novo and offers a save. A disabled
            ' Editar button is taken as unsaved input in progress.
            If Comando = Tipo_Operacao.Adicionando Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then Gravar(Tipo_Operacao.Adicionando)
                End If
            End If

            ' Closing after a delete drops the recordset that pointed at the removed row.
            If Comando = Tipo_Operacao.Excluindo Then
                If TbRequisicaoServicos.State = 1 Then TbRequisicaoServicos.Close()
            End If

            ' Every accepted path ends in the same reset: Type_Cast, field formatting, then the
            ' Cancelando (empty form) button state.
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(Tipo_Operacao.Cancelando)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region


    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            ' A client-side cursor lets RecordCount report the real row count after the open.
            Dim Rst As New ADODB.Recordset
            With Rst

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Txt_SQL As String

                ' The branch settings are looked up by the header's filial and the current
                ' Codigo_Empresa.
                Txt_SQL = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, X_USA_CONTROLE_ENTREGA " &
                            "FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Val(frm_Requisicao.ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Txt_SQL)
                Txt_SQL = String.Empty

                ' With no matching row, both precisions fall back to 2. With a row but a null
                ' column, the previous value is kept.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) = True Then Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) = True Then Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                If Numero_Casas_Decimais_Quantidade > 0 Then
                    ' The precision becomes a .NET numeric format; for example, 3 gives "n3", so
                    ' 2.5 displays with three decimals and group separators. A value of 0 leaves
                    ' the column format unchanged.
                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                ' The recordset is local and closed here; TbRequisicaoServicos is not affected.
                .Close()
                Rst = Nothing

            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' ed_Requisicao is the value Gravar writes into CD_REQUISICAO, so it must mirror the
            ' header code before saving.
            ed_Requisicao.Text = frm_Requisicao.lbl_Cod.Text

            ed_Fornecedor.Text = frm_Requisicao.txt_Cliente.Text
            lbl_Cliente.Text = frm_Requisicao.lbl_Cliente.Text

            ed_DtEmissao.Text = frm_Requisicao.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Requisicao.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
