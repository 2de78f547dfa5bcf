' Maintains the minimum and maximum stock settings of materials per branch in a Windows Forms
' screen, reading and writing through ADODB recordsets. Load reads the user's permission row into
' TbPermissoes, and Controla_Botoes then uses it to decide which fields and toolbar buttons are
' enabled. Toolbar buttons only send keystrokes, and the form's KeyDown handler routes those keys
' to Novo, Gravar, Relatorio, Alterar, Excluir and Cancelar. Localizar loads one record into the
' controls and into TbEstoque_Minimo, Gravar writes the controls back through that same recordset
' and reloads, and a grid double click passes a record id to Localizar through the shared
' Codigo_Pesquisado. When opened from the materials screen the product is fixed to that screen's
' current material and the grid lists it across branches; otherwise the grid lists the session
' branch's items.
Imports System.ComponentModel
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum

Public Class frm_Materiais_Estoque_Minimo_Filial

    ' The file imports enum types, which bring Enum.Format into scope; this keeps Format bound to Strings.Format.
    Private Shared Function Format(Expression As Object, Optional Style As String = "") As String
        Return Strings.Format(Expression, Style)
    End Function
    ''' <summary>
    ''' Recordset for the record on screen, shared by Localizar, Gravar and the duplicate action.
    ''' Load gives it the connection and a client cursor. When it is open, Gravar edits the row
    ''' Localizar loaded; when it is closed, Gravar opens an empty result to insert into.
    ''' </summary>
    Private TbEstoque_Minimo as New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load by Get_Permissao_Usuario. Its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are read by Controla_Botoes, Relatorio and
    ''' FormClosing, so it has to be open before any of them run.
    ''' </summary>
    Private TbPermissoes as New ADODB.Recordset
    ''' <summary>
    ''' Grid row index saved by the double-click handler and reselected by Carrega_Grid_Itens after
    ''' a reload. Excluir decrements it after a delete so the selection lands one row higher.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Copy of frm_Nome taken in Load. The value "frm_Materiais" switches the form into the mode
    ''' tied to the materials screen. A copy is kept because the lookup buttons later overwrite
    ''' frm_Nome with this form's name.
    ''' </summary>
    Private frm_Detalhamento As String
    ''' <summary>
    ''' Snapshot of the screen values taken by Carrega_Vetor_Dados_Tela each time Controla_Botoes(4)
    ''' runs.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot, compared with the current one to record changes. It is reset to a single
    ''' element for a new entry, so the first load afterwards only stores a snapshot and records
    ''' nothing.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Opens the permission view for this form's name and the logged user and marks the caption
    ''' read only when the user may not include, delete or alter. No value is assigned to the
    ''' function result, so it returns 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' The flags come from the first row. If the query returns no row, reading Fields
            ' raises an error, which the Catch reports.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Takes the toolbar icons by fixed index from the main form's shared image list. If an index
    ''' is out of range, the Catch stops the sequence and the buttons after it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Duplicar_Item_Demais_Filiais.Image = frm_Principal.img_Menus.Images(167)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the editing state: Comando 1 prepares a blank entry, 3 switches a loaded record to
    ''' editing, and 4 returns to browsing after a load or save. Other values only update the status
    ''' text.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the three rights gets locked fields and disabled action buttons,
            ' whatever Comando was passed.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        'Se tive permissão para incluir libera para gravar novo registro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' Mode 1 is the one used where saving is allowed; mode 2 is used
                            ' wherever saving is disabled.
                            Habilita_Campo(1, Me)
                            btn_Salvar.EnABLED = True
                            btn_Excluir.Enabled = True
                        Else
                            'Senão desabilita para digitação
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Reset both snapshots to one element. Case 4 then sees Length 1 on the
                        ' next load and skips the change log, so a fresh entry is not compared
                        ' with the record shown before it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.EnABLED = False
                        btn_Editar.EnABLED = False
                        btn_Cancelar.EnABLED = True
                        Dim e As New CancelEventArgs
                        st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()
                        ' Defaults the branch to the session's Codigo_Filial and calls the
                        ' Validating handler directly with a fresh CancelEventArgs, which fills
                        ' the branch description. Its Cancel result is not checked here.
                        ed_Filial.Text = Codigo_Filial
                        ed_Filial_Validating(Me, e)
                        ' Clears the remembered text so the Validating handlers, which exit early
                        ' when a field still equals txt_DescCampo, check the next values typed.
                        txt_DescCampo = ""

                        ' Opened from the materials screen: the product cannot be changed and is
                        ' copied from that screen's current material.
                        If frm_Detalhamento = "frm_Materiais" Then
                            txt_Produto.Enabled = False
                            lab_Produto.Enabled = False
                            lbl_Produto.Enabled = False
                            btn_Produto.Enabled = False
                            Carrega_Dados_Cabecalho()
                        End If

                        ' Focus is set to the quantity field first and then to the product, so the
                        ' product field wins whenever it is enabled.
                        If txt_NrEstoque_Minimo.Enabled Then txt_NrEstoque_Minimo.Focus()
                        If txt_Produto.Enabled Then txt_Produto.Focus()
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' Editing starts only with the alter right; otherwise the buttons keep their
                    ' browse state. Delete also depends on the delete right.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.EnABLED = True
                            btn_Editar.EnABLED = False
                            'Se tiver permissão para excluir libera a exclusão
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.EnABLED = True

                            If frm_Detalhamento = "frm_Materiais" Then
                                txt_Produto.Enabled = False
                                lab_Produto.Enabled = False
                                lbl_Produto.Enabled = False
                                btn_Produto.Enabled = False
                            End If
                        End If

                    ' Browse state: fields locked, Novo and Editar follow the user's rights, and
                    ' Salvar, Excluir and Cancelar are off.
                    Case 4
                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.EnABLED = True
                        Else
                            btn_Novo.EnABLED = False
                        End If

                        btn_Salvar.EnABLED = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.EnABLED = True
                        Else
                            btn_Editar.EnABLED = False
                        End If

                        btn_Excluir.EnABLED = False
                        btn_Cancelar.EnABLED = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes the snapshot after the record is on screen so it reflects the
                        ' values just loaded or saved.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Logs differences only when an earlier snapshot holds more than one
                        ' element. After Novo the first browse only stores a snapshot; from the
                        ' second load on, each pair is compared under the record id in lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the reference for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the stock report for the branch on screen. A record not yet saved is saved first, and
    ''' the report is abandoned if that fails to produce an id. A loaded record in editing state
    ''' (edit right present and Editar disabled) prompts for saving first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            Dim Resposta As Byte

            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' Se mudou e Não Clicou salvar
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    Resposta = MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title)

                    If Resposta = vbYes Then Call Gravar(0)
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Selection formula for the report. For example, branch 3 gives
            ' "{SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL.CD_FILIAL} = 3". An empty branch field makes
            ' CLng fail, and the Catch reports it.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL.CD_FILIAL} = " & CLng(ed_Filial.Text)

            Centra_Relatorio("rel_Materiais_Estoque_Minimo_Maximo.lay", "ESTOQUE MÍNIMO/MÁXIMO POR FILIAL.", "Relatório de Estoque Mínimo/Máximo", New Opcoes_Relatorio(True, True), "", 0)

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Guarded by the Editar button, so the edit key does nothing when editing is not allowed or is
    ''' already under way.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)

            If txt_NrEstoque_Minimo.Enabled Then txt_NrEstoque_Minimo.Focus()
            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Discards unsaved edits. A saved record is reloaded from the database through
    ''' Codigo_Pesquisado and Localizar, and an unsaved entry is reset to a blank form.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text : Call Localizar()
            Else
                ' Tipo de Pesquisa é por Código
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the loaded record after a confirmation that defaults to No, or for an unsaved entry
    ''' asks whether to abandon it. Both paths then reload the grid and start a blank entry through
    ''' Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' Se o registro Existir ==> Deleta
            If IsNumeric(lbl_ID.Text) Then
                Dim Resposta As MsgBoxResult

                Resposta = MsgBox("Confirma Exclusão do Item : " & lbl_ID.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)

                If Resposta = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                Deleta_Dados("TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL", "(CD_ID = " & lbl_ID.Text & ")")

                ' Moves the remembered grid row up by one. For example, deleting the record at row
                ' 5 reselects row 4 after the reload; at 0 or below, Carrega_Grid_Itens leaves the
                ' default selection.
                Linha_Atual = Linha_Atual - 1
            Else
                ' Nova ==> Cancela Inserção
                Dim Resposta As MsgBoxResult

                Resposta = MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)

                If Resposta = vbNo Then Exit Sub
            End If

            Call Carrega_Grid_Itens()

            ' Comando 2 makes Novo close TbEstoque_Minimo, so the next save inserts instead of
            ' editing the deleted row.
            Call Novo(2)

            If txt_NrEstoque_Minimo.Enabled Then txt_NrEstoque_Minimo.Focus()
            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub
    ''' <summary>
    ''' Validates the fields, refuses a new entry that clashes with an existing configuration,
    ''' writes through TbEstoque_Minimo, and then reloads the saved row with Localizar. The Comando
    ''' argument is not read in the body.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Dim Sql As String

        Try
            ' Relatorio, Novo, FormClosing and the end-date Enter key all call this, and the guard
            ' turns those calls into no-ops when saving is disabled.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Queues a Tab keystroke to move focus off the field being edited before the values
            ' are read.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()
            st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check only marks its control in the shared ErrorProvider. All marks are
            ' checked together afterwards so the user sees every problem at once.
            If Not IsNumeric(ed_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.")
            End If

            If Not IsNumeric(txt_Produto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
            End If

            ' An end date is required only when a start date is given, and the start must not be
            ' later than the end. Equal dates pass.
            If IsDate(txt_DtInicio.Text) Then
                If Not IsDate(txt_DtFim.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data do Fim da Promoção é Obrigatório.")

                Else
                    If CDate(txt_DtInicio.Text) > CDate(txt_DtFim.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data de Início do Estoque deve ser Inferior a data Fim do Estoque Mínimo.")
                    End If
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The existing-configuration check runs only for new entries, filtered by company,
            ' branch and material.
            If Not IsNumeric(lbl_ID.Text) Then
                st_Status.Text = "Aguarde... Verificando se Existe Configuração para o Produto Atual."
                Application.DoEvents()

                ' With both dates, a clash is an existing row whose period lies inside the new
                ' one. For example, a new period from 1 to 31 March clashes with 10 to 20 March
                ' but not with 25 February to 5 March. Without dates, any row for the same
                ' material and branch blocks the save.
                If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                    If Busca_Count("TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL", $"CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {CLng(ed_Filial.Text)} AND CD_MATERIAL = {CLng(txt_Produto.Text)} AND (DT_INICIO >= CONVERT(DATETIME, '{Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd")}', 102) AND DT_FIM <= CONVERT(DATETIME, '{Format(CDate(txt_DtFim.Text), "yyyy-MM-dd")}', 102))") > 0 Then
                        Dim Resposta As MsgBoxResult

                        Resposta = MsgBox("Já Existe Estoque Mínimo Configurado para o Produto e Filial Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Exit Sub
                    End If
                Else
                    If Busca_Count("TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL", $"CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {CLng(ed_Filial.Text)} AND CD_MATERIAL = {CLng(txt_Produto.Text)}") > 0 Then
                        Dim Resposta As MsgBoxResult

                        Resposta = MsgBox("Já Existe Estoque Mínimo Configurado para o Produto e Filial Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Exit Sub
                    End If
                End If

            End If

            st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEstoque_Minimo
                ' State 0 means closed. This happens after Novo(2) or before the first save, and
                ' the query on CD_ID = 0 opens an empty, updatable result for AddNew to append to.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL WHERE (CD_ID = 0)"
                    .Open(Sql, , adOpenDynamic, adLockPessimistic)
                    Sql = String.Empty
                End If

                ' The creating user is set only on insert; the updating user is written on every
                ' save.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("CD_MATERIAL").Value = txt_Produto.Text

                ' A date field that does not hold a valid date is stored as NULL.
                If IsDate(txt_DtFim.Text) Then
                    .Fields("DT_FIM").Value = txt_DtFim.Text
                Else
                    .Fields("DT_FIM").Value = DBNull.Value
                End If

                If IsDate(txt_DtInicio.Text) Then
                    .Fields("DT_INICIO").Value = txt_DtInicio.Text
                Else
                    .Fields("DT_INICIO").Value = DBNull.Value
                End If


                ' Formata_Campos has already turned the quantities into numeric text in the
                ' "Standard" format, so CDbl reads them back under the current culture.
                .Fields("NR_ESTOQUE_MINIMO").Value = CDbl(txt_NrEstoque_Minimo.Text)
                .Fields("NR_ESTOQUE_MAXIMO").Value = CDbl(txt_NrEstoque_Maximo.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            st_Status.Text = "Gravação Concluída com Sucesso."

            ' Faz o Re-Select para Preencher as Labels e Caixas Texto com o que foi Gravado
            ' Caso Seja um Novo Registro:
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL")

                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            End If

            ' When X_Novo_Registro_Item is set, sends the Novo key so a blank entry starts right
            ' after the save.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch Excecao As Exception
            ' When the recordset is open and positioned on a row, the pending edit is cancelled so
            ' the failed values are not left in the recordset.
            If TbEstoque_Minimo.State = 1 AndAlso Not TbEstoque_Minimo.BOF AndAlso Not TbEstoque_Minimo.EOF Then TbEstoque_Minimo.CancelUpdate()
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose id is in Codigo_Pesquisado into the controls and TbEstoque_Minimo,
    ''' then refreshes the grid and switches to browse state.
    ''' </summary>
    Private Sub Localizar()
        Dim Sql As String
        Try
            ' The id is numeric, so 0 also counts as Nothing and nothing is loaded for it.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            ' Called before the fields are filled, as in Novo. Columns that are NULL are skipped
            ' below and leave whatever this call put in their controls.
            Call Type_Cast(Me)
            st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEstoque_Minimo
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Sql, , adOpenDynamic, adLockPessimistic)

                ' Consumed right away, so a later call without a new id exits at the top instead
                ' of reloading the same record.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty

                ' The client cursor set in Load gives a real RecordCount. With no row the form
                ' stays in browse state, with fields emptied by Type_Cast.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)

                    Loading_Fim(False)

                    Exit Sub
                End If

                If IsNumeric(TbEstoque_Minimo.Fields("CD_ID").Value) Then
                    lbl_ID.Text = TbEstoque_Minimo.Fields("CD_ID").Value
                End If

                If IsNumeric(TbEstoque_Minimo.Fields("CD_FILIAL").Value) Then
                    ed_Filial.Text = TbEstoque_Minimo.Fields("CD_FILIAL").Value
                End If

                If IsNumeric(TbEstoque_Minimo.Fields("CD_MATERIAL").Value) Then
                    txt_Produto.Text = TbEstoque_Minimo.Fields("CD_MATERIAL").Value
                End If

                If IsNumeric(TbEstoque_Minimo.Fields("NR_ESTOQUE_MINIMO").Value) Then
                    txt_NrEstoque_Minimo.Text = TbEstoque_Minimo.Fields("NR_ESTOQUE_MINIMO").Value
                End If

                If IsNumeric(TbEstoque_Minimo.Fields("NR_ESTOQUE_MAXIMO").Value) Then
                    txt_NrEstoque_Maximo.Text = TbEstoque_Minimo.Fields("NR_ESTOQUE_MAXIMO").Value
                End If

                If IsDate(TbEstoque_Minimo.Fields("DT_INICIO").Value) Then
                    txt_DtInicio.Text = TbEstoque_Minimo.Fields("DT_INICIO").Value
                End If

                If IsDate(TbEstoque_Minimo.Fields("DT_FIM").Value) Then
                    txt_DtFim.Text = TbEstoque_Minimo.Fields("DT_FIM").Value
                End If

                If IsDate(TbEstoque_Minimo.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = TbEstoque_Minimo.Fields("DT_CADASTRO").Value
                End If

                If IsDate(TbEstoque_Minimo.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = TbEstoque_Minimo.Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' The login, branch and material names come from the view's joined columns; a NULL
                ' keeps the label's previous text.
                If Not IsDBNull(TbEstoque_Minimo.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = TbEstoque_Minimo.Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(TbEstoque_Minimo.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = TbEstoque_Minimo.Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(TbEstoque_Minimo.Fields("DS_FILIAL").Value) Then
                    lbl_Filial.Text = TbEstoque_Minimo.Fields("DS_FILIAL").Value
                End If

                If Not IsDBNull(TbEstoque_Minimo.Fields("DS_MATERIAL").Value) then
                    lbl_Produto.Text = TbEstoque_Minimo.Fields("DS_MATERIAL").Value
                End If

            End With

            ' In materials-screen mode the product is copied again from that screen, after the
            ' values read from the record.
            If frm_Detalhamento = "frm_Materiais" Then
                Call Carrega_Dados_Cabecalho()
            End If

            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)

            st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            Exit Sub

        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 comes from the Novo key and from Load; it is guarded by the Novo button and offers
    ''' to save when a record is being edited (Editar disabled). Comando 2 comes from Excluir and
    ''' skips the prompt.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Dim Resposta As byte

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.enabled Then Exit Sub
                ' Se mudou e Não Clicou salvar
                If Not btn_Editar.Enabled Then
                    Resposta = MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title)
                    If Resposta = vbYes Then
                        Call Gravar(0)
                        ' If the save left error marks, the form stays on the current entry so the
                        ' user can correct it.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                    End If
                End If
            End If

            ' Closing the recordset after a delete makes the next Gravar open a fresh empty result
            ' instead of writing to the removed row.
            If (Comando = 2) AndAlso (TbEstoque_Minimo.State = 1) Then TbEstoque_Minimo.Close()

            Call Type_Cast(Me)

            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the material code and description from the materials screen's current fields. Those
    ''' fields on this form are disabled in this mode, so the product stays as copied.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            txt_Produto.Text = frm_Materiais.txt_Codigo.Text
            lbl_Produto.Text = frm_Materiais.txt_Material.Text

            st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces non-numeric quantities with 0 and formats both in the "Standard" style, two
    ''' decimals with group separators. For example, "1500" becomes "1,500.00" under an en-US
    ''' culture; the separators follow the current culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_NrEstoque_Minimo.Text) Then txt_NrEstoque_Minimo.Text = 0
            If Not IsNumeric(txt_NrEstoque_Maximo.Text) Then txt_NrEstoque_Maximo.Text = 0

            txt_NrEstoque_Minimo.Text = Format(txt_NrEstoque_Minimo.Text, "Standard")
            txt_NrEstoque_Maximo.Text = Format(txt_NrEstoque_Maximo.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to a fresh query on each call: the materials screen's current material
    ''' across all branches in that mode, otherwise every material of the session branch, both
    ''' ordered by description.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Dim Sql As String = ""
        Dim myDataSet As New DataSet
        Dim myBindingSource As New BindingSource

        Try
            If frm_Detalhamento = "frm_Materiais" Then
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL WHERE (CD_MATERIAL = " & CLng(frm_Materiais.txt_Codigo.Text) & ") ORDER BY DS_MATERIAL"
            Else
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL WHERE (CD_FILIAL = " & Codigo_Filial & ") ORDER BY DS_MATERIAL"
            End If

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)

            ' Set_Data_Pesquisa is given the table name SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL, and
            ' DataMember below is taken from the table with that same name.
            Set_Data_Pesquisa(Sql, myDataSet, "SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL", 0)

            myBindingSource.DataSource = myDataSet
            myBindingSource.DataMember = myDataSet.Tables("SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL").TableName

            ' Define a fonte de dados do DataGridView
            dgv_Detalhamento.DataSource = myBindingSource

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is selected by default after binding, so it is unselected before the
                ' remembered row is marked. A value of 0 leaves that default in place.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim(False)

            Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the columns by name before any data is bound, so they must already exist on the
    ''' grid. Codes and dates are centred; quantities are right-aligned.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_ESTOQUE_MINIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_ESTOQUE_MAXIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("DT_INICIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_FIM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Turning off AutoGenerateColumns keeps data binding from adding a column for every
            ' field of the view, so only the predefined columns are shown.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both shared recordsets if still open and releases the references. Libera_Form is then
    ''' called with this form.
    ''' </summary>
    Private Sub frm_Materiais_Estoque_Minimo_Filial_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbEstoque_Minimo.State = 1 Then TbEstoque_Minimo.Close()
            TbEstoque_Minimo = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for the action keys held in the Cd_ globals, acting only when Shift is
    ''' not held. The toolbar buttons send these same keys, so mouse and keyboard share this path.
    ''' Keys pressed inside child controls reach this handler only if the form's KeyPreview is
    ''' enabled.
    ''' </summary>
    Private Sub frm_Materiais_Estoque_Minimo_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' NOVO
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Focus is moved before Novo and Cancelar so the entry starts in the product field
                ' when it is enabled, or else in the minimum quantity.
                If txt_NrEstoque_Minimo.Enabled Then txt_NrEstoque_Minimo.Focus()
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Call Novo(0)

                ' SALVAR
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)

                ' IMPRIMIR
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

                ' ALTERAR
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

                ' EXCLUIR
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

                ' CANCELAR
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_NrEstoque_Minimo.Enabled Then txt_NrEstoque_Minimo.Focus()
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Call Cancelar()

                ' INFORMAÇÃO
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL", "SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL")

                ' SAIR
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Materiais_Estoque_Minimo_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Enter_Tab(Me, e)

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opened this form with "CHAMOU_CADASTRO" and a positive id, that record
    ''' is loaded directly. The header alignment, the separate grid load, the formatting and the
    ''' maximizing below are then skipped; Localizar loads the grid itself.
    ''' </summary>
    Private Sub frm_Materiais_Estoque_Minimo_Filial_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
                Exit Sub
            End If

            ' Alignment runs before the first grid load, while only the predefined columns exist.
            Call Alinha_Header()

            If frm_Detalhamento = "frm_Materiais" Then
                Call Carrega_Dados_Cabecalho()
            End If

            Call Carrega_Grid_Itens()

            Call Formata_Campos()

            Me.WindowState = FormWindowState.Maximized

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. Permissions must be loaded and frm_Detalhamento set before Novo(0),
    ''' because Controla_Botoes(1) reads both. The recordset needs its connection before any
    ''' Localizar or Gravar.
    ''' </summary>
    Private Sub frm_Materiais_Estoque_Minimo_Filial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            frm_Detalhamento = frm_Nome
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            TbEstoque_Minimo.ActiveConnection = ConexaoBd.CnBanco
            ' Cursor location 3 is the client-side cursor, which lets RecordCount report the real
            ' row count.
            TbEstoque_Minimo.CursorLocation = 3

            Call Novo(0)

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Applies only to users with the alter right. In editing state (Editar disabled) it offers Yes
    ''' to save, No to discard, or Cancel to keep the form open. Afterwards closing is blocked while
    ''' any error mark remains, for example when Yes was chosen but validation failed.
    ''' </summary>
    Private Sub frm_Materiais_Estoque_Minimo_Filial_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Resposta As MsgBoxResult

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Resposta = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.Question, My.Application.Info.Title)
                    If Resposta = vbCancel Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    If Resposta = vbYes Then
                        Call Gravar(0)
                    End If
                    If Resposta = vbNo Then
                        frm_Principal.ErrorProvider.Clear()
                        ' Disposes the form directly when it closes because the MDI parent is
                        ' closing.
                        If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End If
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every toolbar button sends the key bound to its action, built by Busca_Descricao_Tecla
    ''' inside braces as SendKeys expects. The form's KeyDown handler then runs the action.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the clicked row's id for Localizar and its index so Carrega_Grid_Itens can reselect
    ''' it after later reloads. An empty grid is ignored.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            ' Salva posição da Linha Atual, para retornar qdo voltar Carrega_Grid_Itens lá em CANCELAR
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar() : Exit Sub
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_NrEstoque_Minimo_GotFocus(sender As Object, e As EventArgs) Handles txt_NrEstoque_Minimo.GotFocus
        ComFocus(Me, txt_NrEstoque_Minimo, "Estoque Mínimo.")
    End Sub
    ''' <summary>
    ''' Each typed character and the field's current text go through NumerosD, and the returned code
    ''' replaces the key.
    ''' </summary>
    Private Sub txt_NrEstoque_Minimo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrEstoque_Minimo.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrEstoque_Minimo_LostFocus(sender As Object, e As EventArgs) Handles txt_NrEstoque_Minimo.LostFocus
        SemFocus(Me, txt_NrEstoque_Minimo)
    End Sub
    ''' <summary>
    ''' Skips reformatting while the text still equals the remembered txt_DescCampo; otherwise both
    ''' quantity fields are normalized by Formata_Campos.
    ''' </summary>
    Private Sub txt_NrEstoque_Minimo_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrEstoque_Minimo.Validating
        Try
            If txt_NrEstoque_Minimo.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_NrEstoque_Maximo_GotFocus(sender As Object, e As EventArgs) Handles txt_NrEstoque_Maximo.GotFocus
        ComFocus(Me, txt_NrEstoque_Maximo, "Estoque Máximo.")
    End Sub
    Private Sub txt_NrEstoque_Maximo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrEstoque_Maximo.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrEstoque_Maximo_LostFocus(sender As Object, e As EventArgs) Handles txt_NrEstoque_Maximo.LostFocus
        SemFocus(Me, txt_NrEstoque_Maximo)
    End Sub
    Private Sub txt_NrEstoque_Maximo_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrEstoque_Maximo.Validating
        Try
            If txt_NrEstoque_Maximo.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

            ' A positive maximum clears any error mark on the field; zero or less sets no mark
            ' here.
            If CDbl(txt_NrEstoque_Maximo.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrEstoque_Maximo, "")
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial)
    End Sub
    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' Each typed character is passed through Numeros, and its result replaces the key.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' Chama tabela Auxiliar
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e) : Exit Sub
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the branch code against the company's branches and shows its description. It also
    ''' runs directly from Controla_Botoes(1) when a new entry takes the session branch.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating
        Dim Sql As String
        Try
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.")
                lbl_Filial.Text = ""
                Exit Sub
            End If

            ' The text remembered when the lookup was opened is treated as already checked, so no
            ' query is made.
            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            If Not IsNumeric(ed_Filial.Text) Then
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.")
            Else

                st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbFiliais As ADODB.Recordset
                TbFiliais = New ADODB.Recordset

                With TbFiliais
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CLng(ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFiliais, Sql)
                Sql = String.Empty

                ' An unknown code marks the field and sets Cancel, so focus stays in the branch
                ' field.
                If TbFiliais.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código")
                    e.Cancel = True
                Else
                    lbl_Filial.Text = TbFiliais.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "")
                End If

                TbFiliais.Close()
                TbFiliais = Nothing
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Before opening the branch lookup, records this form's name in frm_Nome and the current code
    ''' in txt_DescCampo. ed_Filial_Validating then skips its query while the text is unchanged.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name

            txt_DescCampo = ed_Filial.Text
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.")
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto)
    End Sub
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character goes through Letras with True, and the result replaces the key.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e) : Exit Sub
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Numeric text is looked up as a material code or barcode. Other text opens the material
    ''' lookup. Empty text, or text still non-numeric after the lookup, marks the field as required.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Dim Sql As String
        Try
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório..")
                lbl_Produto.Text = "" : Exit Sub
            End If

            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then
                st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim TbMateriais As ADODB.Recordset
                TbMateriais = New ADODB.Recordset

                With TbMateriais
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                ' The numeric form is used for the code and the raw text for the barcode. For
                ' example, "0123" compares CD_MATERIAL with 123 and CD_CODBARRA with '0123'.
                Dim Cd_Produto As String = CDec(txt_Produto.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                ' Only active materials available to the session branch match: those with no
                ' branch list, or whose list contains the branch. For example, the list "1; 3;7"
                ' becomes ";1;3;7;", which matches '%;3;%' for branch 3 but not '%;13;%' for
                ' branch 13.
                Sql = String.Format("SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = {0} OR CD_CODBARRA = '{1}') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;{2};%')", Cd_Produto, Replace(txt_Produto.Text, "'", "''"), Codigo_Filial)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbMateriais, Sql)
                Sql = String.Empty

                If TbMateriais.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.")
                    e.Cancel = True
                Else
                    lbl_Produto.Text = TbMateriais.Fields("DS_MATERIAL").Value
                    ' The typed value is replaced by the material's code, so a barcode entry ends
                    ' up holding the code that Gravar stores.
                    txt_Produto.Text = TbMateriais.Fields("CD_MATERIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "")
                End If

                TbMateriais.Close()
                TbMateriais = Nothing

            Else
                If txt_Produto.Text <> "" Then
                    'Se tipo de Pesquisa não for por Nome
                    frm_Nome = Me.Name

                    ' Non-numeric text opens the material search with this form recorded in
                    ' frm_Nome. The check below assumes a chosen material has been written back
                    ' into txt_Produto by then.
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")

                    If Not IsNumeric(txt_Produto.Text) Then
                        txt_Produto.Text = "" : lbl_Produto.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
                    End If
                Else
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
                End If
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_DtInicio_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.GotFocus
        ComFocus(Me, txt_DtInicio, "Data de Inínio Estoque Mínimo.", 0)
    End Sub
    Private Sub txt_DtInicio_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.LostFocus
        SemFocus(Me, txt_DtInicio, 1)
    End Sub
    Private Sub txt_DtInicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicio.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A start date that Format_Data rejects keeps the focus in the field. An accepted start is
    ''' also copied into the end date as its default, and clearing the start clears the end.
    ''' </summary>
    Private Sub txt_DtInicio_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicio.Validating
        Try
            If Trim(txt_DtInicio.Text) <> "" Then
                If Not Format_Data(txt_DtInicio, txt_DtInicio.Text) Then
                    e.Cancel = True
                Else
                    txt_DtFim.Text = txt_DtInicio.Text
                End If
            Else
                txt_DtFim.text = ""
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_DtFim_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFim.GotFocus
        ComFocus(Me, txt_DtFim, "Data do Fim Estoque Mínimo.", 0)
    End Sub
    Private Sub txt_DtFim_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFim.LostFocus
        SemFocus(Me, txt_DtFim, 1)
    End Sub
    Private Sub txt_DtFim_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFim.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An end date that Format_Data rejects keeps the focus in the field; an empty end date is
    ''' accepted here and Gravar checks it against the start.
    ''' </summary>
    Private Sub txt_DtFim_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFim.Validating
        Try
            If Trim(txt_DtFim.Text) <> "" Then
                If Not Format_Data(txt_DtFim, txt_DtFim.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the end date, without exactly Ctrl held, asks to save, with No as the default
    ''' answer.
    ''' </summary>
    Private Sub txt_DtFim_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_DtFim.KeyDown
        Dim Resposta As MsgBoxResult

        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                Resposta = MsgBox("Confirma Gravar Dados?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
                If Resposta = vbYes Then Call Gravar(0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The change history opens only for a saved record, with frm_Nome set to this form.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub
    ''' <summary>
    ''' Copies the loaded record to every other active branch of the company as new rows. The values
    ''' come from TbEstoque_Minimo, so unsaved edits on screen are not copied.
    ''' </summary>
    Private Sub btn_Duplicar_Item_Demais_Filiais_Click(sender As Object, e As EventArgs) Handles btn_Duplicar_Item_Demais_Filiais.Click
        Dim Resposta As MsgBoxResult
        Dim Sql As String

        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Resposta = MsgBox("SELECIONE UM ITEM PARA DUPLICAR OS DADOS!", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Exit Sub
            End If

            Resposta = MsgBox("CONFIRMA DUPLICAR DADOS?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
            If Resposta = vbNo Then Exit Sub

            Dim TbEmpresas As ADODB.Recordset
            TbEmpresas = New ADODB.Recordset

            With TbEmpresas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Dim TbTermoSet As ADODB.Recordset
            TbTermoSet = New ADODB.Recordset

            With TbTermoSet
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            ' The source branch is read from the recordset. For example, a record on branch 2 with
            ' active branches 1, 2 and 3 inserts rows for branches 1 and 3.
            Sql = "SELECT CD_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL <> " & TbEstoque_Minimo.Fields("CD_FILIAL").Value & ") AND (X_ATIVA = 1)"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEmpresas, Sql)
            Sql = String.Empty

            If TbEmpresas.RecordCount > 0 Then
                Do While Not TbEmpresas.EOF

                    With TbTermoSet
                        ' Each branch reopens the empty CD_ID = 0 result, so every insert starts
                        ' from a fresh recordset.
                        If .State = 1 Then .Close()

                        Sql = "SELECT * FROM DBO.TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL WHERE (CD_ID = 0)"
                        .Open(Sql, , adOpenDynamic, adLockPessimistic)
                        Sql = String.Empty

                        ' SEMPRE NOVO
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        .Fields("CD_EMPRESA").Value = Codigo_Empresa
                        .Fields("CD_FILIAL").Value = TbEmpresas.Fields("CD_FILIAL").Value
                        .Fields("CD_MATERIAL").Value = TbEstoque_Minimo.Fields("CD_MATERIAL").Value

                        If IsDate(TbEstoque_Minimo.Fields("DT_FIM").Value) Then
                            .Fields("DT_FIM").Value = TbEstoque_Minimo.Fields("DT_FIM").Value
                        Else
                            TbTermoSet.Fields("DT_FIM").Value = DBNull.Value
                        End If

                        If IsDate(TbEstoque_Minimo.Fields("DT_INICIO").Value) Then
                            .Fields("DT_INICIO").Value = TbEstoque_Minimo.Fields("DT_INICIO").Value
                        Else
                            TbTermoSet.Fields("DT_INICIO").Value = DBNull.Value
                        End If

                        .Fields("NR_ESTOQUE_MINIMO").Value = CDbl(TbEstoque_Minimo.Fields("NR_ESTOQUE_MINIMO").Value)
                        .Fields("NR_ESTOQUE_MAXIMO").Value = CDbl(TbEstoque_Minimo.Fields("NR_ESTOQUE_MAXIMO").Value)
                        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                        .Update()
                    End With

                    TbEmpresas.MoveNext()
                Loop


                ' Refreshes the grid so the inserted rows appear when they fall within its filter.
                Call Carrega_Grid_Itens()

                Resposta = MsgBox("DADOS DUPLICADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                Resposta = MsgBox("NENHUM FILIAL LOCALIZADA PARA DUPLICAR OS DADOS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            If TbEmpresas.State = 1 Then TbEmpresas.Close()
            TbEmpresas = Nothing

            If TbTermoSet.State = 1 Then TbTermoSet.Close()
            TbTermoSet = Nothing

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs)

    End Sub
End Class
