' Maintains the rows of TBL_MATERIAIS_FCI that belong to the material open in frm_Materiais. Each
' row holds empresa, filial, unidade, parcela importada, coeficiente, protocolo and FCI number,
' and the grid lists every SEL_MATERIAIS_FCI row for that material. Toolbar buttons only send a
' shortcut key, and the form's KeyDown turns those keys into Novo, Gravar, Relatorio, Alterar,
' Excluir, Cancelar or close, so clicks and shortcuts run through one path. Controla_Botoes
' switches the form between new (1), edit (3) and saved-view (4) states. Gravar writes through the
' shared recordset and reloads the row through Localizar, which needs Codigo_Pesquisado set
' beforehand. TbPermissoes must be loaded before any state change, since the button rules read it
' directly.
Imports ADODB
Imports System.Math
Imports System.ComponentModel

Public Class frm_Materiais_FCI
    ''' <summary>
    ''' Shared updatable recordset. Localizar opens it on one SEL_MATERIAIS_FCI row and Gravar
    ''' writes through it. Novo(2) and FormClosed close it, so its open or closed state decides
    ''' whether Gravar reopens it.
    ''' </summary>
    Dim TbFicha_Tecnica_Itens As New ADODB.Recordset
    Dim TbFicha_Tecnica_Total As New ADODB.Recordset
    ''' <summary>
    ''' Holds the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags for this form and user. It is read
    ''' without an open or EOF check, so it must be filled before Controla_Botoes, Relatorio or
    ''' FormClosing run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Numero_Casas_Decimais_Quantidade As Integer
    ''' <summary>
    ''' Grid row index remembered on double-click, so Carrega_Grid_Itens can reselect the same row
    ''' after the grid is rebound.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots used for change logging. A one-element array (ReDim to index 0) means there
    ''' is no baseline yet, so nothing is compared.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim controlaRegistros As Boolean = True


    ''' <summary>
    ''' Builds a permission query from this form's name and the current user code, and opens it into
    ''' TbPermissoes. When all three flags are False, it marks the window title as read-only.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim sql_geral As String

            sql_geral = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                        "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, sql_geral)
            sql_geral = String.Empty

            ' Read-only means no right at all: having any one of insert, delete or alter keeps the
            ' title unchanged.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function


     ''' <summary>
     ''' Image indexes 0 to 9 of frm_Principal.img_Menus are tied to the buttons by position, so the
     ''' list order must match this mapping.
     ''' </summary>
     Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the form state: 1 prepares a blank record, 3 opens the loaded record for
    ''' editing, and 4 shows a saved record. Any other value changes no controls in the Select and
    ''' only reaches the Novo-button rule at the end.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            Application.DoEvents()
            ' A user with none of the three rights is forced into read-only whatever Comando asks
            ' for.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando

                    Case 1
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir stays enabled on an unsaved record so the user can discard
                            ' it. Excluir then takes its non-numeric-ID path and only asks whether
                            ' to cancel.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots go back to a single element, so the first mode-4 pass
                        ' after this stores a baseline without writing a change log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR this case does nothing, so the buttons keep the state they
                    ' had.
                    Case 3
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Saved-view state: fields are locked and Novo and Editar follow the user's
                    ' rights. Salvar, Excluir and Cancelar are off.
                    Case 4
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()
                        ' The snapshot is taken after Localizar has filled the fields, so it
                        ' reflects the saved values.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Example: after Novo the previous snapshot has length 1, so the first
                        ' view after saving only stores a baseline. On a later Localizar both
                        ' arrays are longer and are passed, with the table name and lbl_ID, to
                        ' Grava_Vetor_Dados_Tela.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_FCI", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current screen becomes the baseline for the next mode-4 comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            ' This runs after every mode and overrides the earlier Novo setting: once the material
            ' has any grid row, Novo is disabled.
            If dgv_Detalhamento.RowCount = 0 Then
                Call habilitaBotao(True)
            Else
                Call habilitaBotao(False)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Prints the report for the material shown in the header. It does nothing when the grid is
    ''' empty.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' A disabled Editar button is the form-wide sign of a new or edited record that has
            ' not been saved. Users who may alter are offered a save before printing.
            If TbPermissoes!X_ALTERAR = True And btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
            End If

            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Sets the shared report filter before Centra_Relatorio reads it. For material 123 it
            ' becomes "{SEL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL} = 123".
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL} = " & ed_Material.Text
            Call Centra_Relatorio("rel_Ficha_Tecnica.lay", "DADOS DA FICHA TÉCNICA.", "Relatório da Ficha Técnico do Material", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' The shortcut key reaches here even when the button is disabled, so the button state
            ' is the guard.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' With a saved ID, the row is reloaded from the database and any edits are thrown away.
    ''' Without one, the form is reset and stays in new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the saved row identified by material and ID after confirmation, or only confirms
    ''' abandoning an unsaved one. Both paths then refresh the grid and reset the form.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Item da FCI: " & lbl_Material.Text & "?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                ' CLng throws on a non-numeric material or ID. The exception goes to Trata_Erros
                ' and the delete is skipped.
                Call Deleta_Dados("TBL_MATERIAIS_FCI", "(CD_MATERIAL = " & CLng(ed_Material.Text) & ") AND (CD_ID = " & CLng(lbl_ID.Text) & ")")
                Call Loading_Fim(False)
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Carrega_Grid_Itens()
            ' Novo(2) also closes the shared recordset, so the next Gravar reopens it instead of
            ' using a cursor on a deleted row.
            Call Novo(2)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The Tab moves focus out of the field being typed in, and Formata_Campos normalises
            ' the two numeric boxes before the error check below.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Any field still marked in the shared ErrorProvider blocks the save and moves focus
            ' to the first marked field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim sql As String = ""

            With TbFicha_Tecnica_Itens

                ' State 0 is closed in ADO. Cursor type 2 and lock type 2 are adOpenDynamic and
                ' adLockPessimistic, opened over the connection set in Load. When Localizar has
                ' already opened the recordset, the cursor is on the loaded row and the
                ' assignments below change that row.
                If .State = 0 Then
                    sql = "SELECT * FROM DBO.TBL_MATERIAIS_FCI WHERE (CD_MATERIAL =" & CLng(ed_Material.Text) & " ) AND (CD_FILIAL = " & CLng(txt_Filial.Text) & ") " &
                          "AND (CD_EMPRESA = " & CLng(txt_Empresa.Text) & ")"
                    .Open(sql, , 2, 2)
                    sql = String.Empty
                End If

                ' A non-numeric lbl_ID means the record has never been saved, so a new row is
                ' appended.
                If Not IsNumeric(lbl_ID.Text) Then .AddNew()

                ' The creating user is set only on insert. The updating user and timestamp are set
                ' on every save. Both numbers pass through CDbl and then turn commas into dots:
                ' under a comma-decimal culture "1.234,50" becomes 1234.5 and then "1234.5". Blank
                ' unidade, protocolo and FCI boxes are stored as NULL. For protocolo and FCI, only
                ' the first 50 characters are tested for blankness, but the full text is stored.
                If Not IsNumeric(lbl_ID.Text) Then !CD_USUARIO = Codigo_Usuario
                !CD_USUARIOAT = Codigo_Usuario
                !DT_ATUALIZACAO = Busca_DataHora_Servidor(4)

                !CD_MATERIAL = ed_Material.Text
                !CD_EMPRESA = txt_Empresa.Text
                !CD_FILIAL = txt_Filial.Text

                !VL_PARCELA_IMPORTADA = Replace(CDbl(txt_VlParcelaImportada.Text), ",", ".")
                !PR_COEFICIENTE = Replace(CDbl(txt_PrCoeficiente.Text), ",", ".")

                !CD_UNIDADE = If(String.IsNullOrEmpty(txt_Unidade.Text) = True Or Trim(txt_Unidade.Text) = "", DBNull.Value, txt_Unidade.Text)
                !NR_PROTOCOLO = If(String.IsNullOrEmpty(Mid(txt_ProtocoloFCI.Text, 1, 50)) = True Or Trim(Mid(txt_ProtocoloFCI.Text, 1, 50)) = "", DBNull.Value, txt_ProtocoloFCI.Text)
                !NR_FCI = IIf(String.IsNullOrEmpty(Mid(txt_NroFCI.Text, 1, 50)) = True Or Trim(Mid(txt_NroFCI.Text, 1, 50)) = "", DBNull.Value, txt_NroFCI.Text)
                ' Nothing is written to the table until this Update.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, Busca_Identity supplies the new key. Both branches then reload
            ' through Localizar, which reopens the recordset on the saved row and sets the view
            ' state.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("DBO.TBL_MATERIAIS_FCI")
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Grid_Itens()

        Catch ex As Exception
            ' Pending field changes are discarded only when the recordset is open (State 1) and
            ' positioned on a record. Otherwise CancelUpdate would itself raise an error.
            If TbFicha_Tecnica_Itens.State = 1 AndAlso Not TbFicha_Tecnica_Itens.BOF AndAlso Not TbFicha_Tecnica_Itens.EOF Then TbFicha_Tecnica_Itens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads one row by material and Codigo_Pesquisado into the fields. A zero code means there is
    ''' nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim sql As String

            With TbFicha_Tecnica_Itens
                ' The same recordset object is reused, so it is closed before it is reopened.
                If .State = 1 Then .Close()
                sql = "SELECT * FROM DBO.SEL_MATERIAIS_FCI WHERE (CD_MATERIAL = " & CLng(ed_Material.Text) & ") AND (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(sql, , 2, 2)
                ' The requested code is cleared right after use, so later calls do nothing until a
                ' caller sets it again.
                Codigo_Pesquisado = 0
                sql = String.Empty

                ' When no row matches, the form still goes to view state. Loading_Fim is called
                ' here because the normal path reaches it only through Carrega_Grid_Itens.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                'CONTROLE DE CADASTRAMENTO POR EMPRESA
                txt_Empresa.Text = !CD_EMPRESA
                lbl_Empresa.Text = !DS_EMPRESA
                txt_Filial.Text = !CD_FILIAL
                lbl_Filial.Text = !DS_FILIAL

                txt_VlParcelaImportada.Text = CDbl(!VL_PARCELA_IMPORTADA)
                txt_PrCoeficiente.Text = CDbl(!PR_COEFICIENTE)

                lbl_DtCadastro.Text = !DT_CADASTRO
                lbl_DtAtualizacao.Text = !DT_ATUALIZACAO

                txt_Unidade.Text = If(IsDBNull(!CD_UNIDADE) = True, "", !CD_UNIDADE)
                lbl_Unidade.Text = If(IsDBNull(!DS_UNIDADE) = True, "", !DS_UNIDADE)

                ' Nullable login, protocol and FCI columns leave their controls unchanged when
                ' NULL, so any earlier value is kept unless Type_Cast reset it.
                If IsDBNull(!DS_LOGIN) = False Then lbl_Usuario.Text = !DS_LOGIN
                If IsDBNull(!DS_LOGINAT) = False Then lbl_UsuarioAt.Text = !DS_LOGINAT
                lbl_ID.Text = !CD_ID
                If IsDBNull(!NR_PROTOCOLO) = False Then txt_ProtocoloFCI.Text = !NR_PROTOCOLO
                If IsDBNull(!NR_FCI) = False Then txt_NroFCI.Text = !NR_FCI
            End With

            ' The header is refreshed before the grid because the grid query filters on
            ' ed_Material.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it follows the Novo button, offers to save an unsaved record,
    ''' and stops if that save leaves errors. Comando 2 comes from Excluir and closes the shared
    ''' recordset. Every call ends by resetting the fields and entering new-record state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbFicha_Tecnica_Itens.State = 1 Then TbFicha_Tecnica_Itens.Close()
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the material code and description from the frm_Materiais text boxes. Every query in
    ''' this form depends on that code, so frm_Materiais must still hold the material.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            ed_Material.Text = frm_Materiais.txt_Codigo.Text
            lbl_Material.Text = frm_Materiais.txt_Material.Text

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Non-numeric text becomes 0. Both values are then shown with two decimals and group
    ''' separators in the current culture, for example 1234.5 as 1,234.50 with English separators.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            If IsNumeric(txt_PrCoeficiente.Text) = False Then txt_PrCoeficiente.Text = 0
            If IsNumeric(txt_VlParcelaImportada.Text) = False Then txt_VlParcelaImportada.Text = 0

            txt_VlParcelaImportada.Text = Format(CDbl(txt_VlParcelaImportada.Text), "#,##0.00")
            txt_PrCoeficiente.Text = Format(CDbl(txt_PrCoeficiente.Text), "#,##0.00")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets btn_Novo.Enabled to the flag. Callers ignore the result.
    ''' </summary>
    Private Function habilitaBotao(ByVal habilita As Boolean)
        If habilita Then
            btn_Novo.Enabled = True
        Else
            btn_Novo.Enabled = False
        End If
    End Function

    ''' <summary>
    ''' Rebinds the grid to a new DataSet with every row for the material, ordered by filial. It
    ''' then applies the Novo rule and reselects the remembered row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim MyDs As New DataSet
            Dim MyBs As New BindingSource
            Dim sql As String

            sql = "SELECT * FROM DBO.SEL_MATERIAIS_FCI WHERE (CD_MATERIAL = " & CLng(ed_Material.Text) & ") ORDER BY CD_FILIAL"

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(sql, MyDs, "SEL_MATERIAIS_FCI", 0)

            With MyBs
                .DataSource = MyDs
                .DataMember = MyDs.Tables(0).TableName
            End With

            dgv_Detalhamento.DataSource = MyBs

            If dgv_Detalhamento.RowCount = 0 Then
                Call habilitaBotao(True)
            Else
                Call habilitaBotao(False)

                ' The selection moves only for indexes 1 and up that are still inside the
                ' refreshed grid. For index 0 and rows that no longer exist, the default selection
                ' stays.
                If Linha_Atual > 0 And Linha_Atual < dgv_Detalhamento.RowCount Then

                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim(False)

            sql = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Runs in Shown before the first bind, so these named columns must already be defined on the
    ''' grid. Turning off AutoGenerateColumns stops later binds from adding a column for every view
    ''' field.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("PR_COEFICIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_PARCELA_IMPORTADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_PROTOCOLO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_FCI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset that is still open (State 1) before releasing it, then hands the form
    ''' to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_FCI_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            If TbFicha_Tecnica_Itens.State = 1 Then TbFicha_Tecnica_Itens.Close()
            TbFicha_Tecnica_Itens = Nothing
            If TbFicha_Tecnica_Total.State = 1 Then TbFicha_Tecnica_Total.Close()
            TbFicha_Tecnica_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Single dispatcher for all actions. Each shortcut fires only when Shift is not held, and
    ''' Handled stays False so the key is not consumed.
    ''' </summary>
    Private Sub frm_Materiais_FCI_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = vbEmpty Then
                e.Handled = False : Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = vbEmpty Then
                e.Handled = False : Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = vbEmpty Then
                e.Handled = False : Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = vbEmpty Then
                e.Handled = False : Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = vbEmpty Then
                e.Handled = False : Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = vbEmpty Then
                e.Handled = False : Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = vbEmpty Then
                e.Handled = False : Call Informacao_Tabelas(Me, "TBL_MATERIAIS_FCI", "SEL_MATERIAIS_FCI")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = vbEmpty Then
                e.Handled = False : Call Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub frm_Materiais_FCI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the columns are aligned before binding, and the header is loaded before the
    ''' grid because the grid query uses ed_Material. When rows already exist, Salvar starts
    ''' disabled.
    ''' </summary>
    Private Sub frm_Materiais_FCI_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            If dgv_Detalhamento.RowCount > 0 Then btn_Salvar.Enabled = False
            Me.WindowState() = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first because Novo(0) reaches Controla_Botoes, which reads
    ''' TbPermissoes. The recordset's connection is also set before any Open.
    ''' </summary>
    Private Sub frm_Materiais_FCI_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbFicha_Tecnica_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

            'CARREGA COM A EMPRESA E FILIAL PADRAO
            Dim vl_empresa As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs()
            Dim vl_filial As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs()

            txt_Empresa.Text = Codigo_Empresa
            Call txt_Empresa_Validating(Me, vl_empresa)
            ' The Validating handlers exit when the text equals txt_DescCampo, so it is cleared
            ' before the filial check to make sure the lookup runs.
            txt_DescCampo = String.Empty
            txt_Filial.Text = Codigo_Filial
            Call txt_Filial_Validating(Me, vl_filial)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter rights are checked. In the unsaved state they get Yes/No/Cancel, with
    ''' Cancel as the default. Cancel keeps the form open. Yes saves. No clears the error marks and
    ''' disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Materiais_FCI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Closing is then refused while any field is still marked. Because No cleared the
                ' marks first, a failed Yes save keeps the form open and No lets it close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button only sends its action's shortcut key, so KeyDown applies the same
    ''' permission and state checks as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Records this form's name in frm_Chamou before sending the search key. This form's
            ' KeyDown has no branch for Cd_Pesquisar.
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrCoeficiente_GotFocus(sender As Object, e As EventArgs) Handles txt_PrCoeficiente.GotFocus
        Call ComFocus(Me, txt_PrCoeficiente, "Informe o Coeficiente de Importação.", 0)
    End Sub

    Private Sub txt_PrCoeficiente_LostFocus(sender As Object, e As EventArgs) Handles txt_PrCoeficiente.LostFocus
        Call SemFocus(Me, txt_PrCoeficiente, 1)
    End Sub

    Private Sub txt_PrCoeficiente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrCoeficiente.KeyPress
        ' NumerosD receives both the key code and the current text of the active control, and its
        ' result replaces the typed character. The integer boxes below use Numeros, which gets
        ' only the key code.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrCoeficiente_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrCoeficiente.Validating
        Try
            ' The coefficient is reformatted only when its text differs from txt_DescCampo.
            If txt_PrCoeficiente.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlParcelaImportada_GotFocus(sender As Object, e As EventArgs) Handles txt_VlParcelaImportada.GotFocus
        Try

            Call ComFocus(Me, txt_VlParcelaImportada, "Informa o Valor da Parcela Importada.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlParcelaImportada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlParcelaImportada.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlParcelaImportada_LostFocus(sender As Object, e As EventArgs) Handles txt_VlParcelaImportada.LostFocus
        Try

            Call SemFocus(Me, txt_VlParcelaImportada, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is attached to txt_VlParcelaImportada.Validating. It
    ''' reformats only when the text differs from txt_DescCampo.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlParcelaImportada.Validating
        Try
            If txt_VlParcelaImportada.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row through Localizar using its CD_ID. It stores the row index so
    ''' the grid reselects the same row after reloading.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            lbl_ID.Text = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the same company search as the button next to the box.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' An empty code marks the error but does not cancel, so focus can still leave; Gravar is
    ''' blocked by the mark instead. An unchanged code skips the lookup. An unknown numeric code
    ''' both marks the error and cancels, which keeps focus in the box. A found code fills the
    ''' description and clears the mark with an empty message.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating
        Try

            If txt_Empresa.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""
                Exit Sub
            End If

            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim TbTemp As New ADODB.Recordset
                Dim sql As String

                With TbTemp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbTemp, sql)
                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = !DS_EMPRESA
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                TbTemp = Nothing
            Else
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome tells the shared search form which form should receive the chosen code.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same rules as the empresa check. The lookup is by CD_FILIAL alone and does not depend on the
    ''' empresa typed.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbTemp As New ADODB.Recordset
                Dim sql As String

                With TbTemp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbTemp, sql)
                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = !DS_FILIAL
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                TbTemp = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Unidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade.GotFocus
        Call ComFocus(Me, txt_Unidade, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Unidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade.LostFocus
        Call SemFocus(Me, txt_Unidade, 1)
    End Sub

    Private Sub txt_Unidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Unidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Unidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Unidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' There is no separate empty check here. An empty box exits early when txt_DescCampo is also
    ''' empty; otherwise it falls to the non-numeric branch and gets the required-field error.
    ''' Gravar, by contrast, stores a blank unidade as NULL.
    ''' </summary>
    Private Sub txt_Unidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Unidade.Validating
        Try

            If txt_Unidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Unidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                Application.DoEvents()

                Dim TbTemp As New ADODB.Recordset
                Dim sql As String

                With TbTemp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sql = "SELECT DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = " & txt_Unidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbTemp, sql)
                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Nenhuma Unidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Unidade.Text = !DS_UNIDADE
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                TbTemp = Nothing
            Else
                lbl_Unidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Código da Unidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Unidade_Click(sender As Object, e As EventArgs) Handles btn_Unidade.Click
        Try
            ' The "_Unidade" suffix tells the shared three-column search form which field on this
            ' form should receive the chosen unit.
            frm_Nome = Me.Name & "_Unidade"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The FCI number and protocol boxes have no key filter or Validating handler, so any text is
    ''' accepted. Gravar stores blank values as NULL.
    ''' </summary>
    Private Sub txt_NroFCI_GotFocus(sender As Object, e As EventArgs) Handles txt_NroFCI.GotFocus
        Call ComFocus(Me, txt_NroFCI, "Número da FCI.", 0)
    End Sub

    Private Sub txt_NroFCI_LostFocus(sender As Object, e As EventArgs) Handles txt_NroFCI.LostFocus
        Call SemFocus(Me, txt_NroFCI, 1)
    End Sub

    Private Sub txt_ProtocoloFCI_GotFocus(sender As Object, e As EventArgs) Handles txt_ProtocoloFCI.GotFocus
        Call ComFocus(Me, txt_ProtocoloFCI, "Protocolo da FCI.", 0)
    End Sub

    Private Sub txt_ProtocoloFCI_LostFocus(sender As Object, e As EventArgs) Handles txt_ProtocoloFCI.LostFocus
        Call SemFocus(Me, txt_ProtocoloFCI, 1)
    End Sub

End Class
