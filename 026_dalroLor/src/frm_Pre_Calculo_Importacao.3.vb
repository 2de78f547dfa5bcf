' Manages the import pre-calculation form's permission-driven screen state and its report, edit,
' cancel and delete actions. The permission row opened into TbPermissoes (X_INCLUIR, X_ALTERAR,
' X_EXCLUIR) is read again by Controla_Botoes and Relatorio, so it must be loaded before they run.
' Controla_Botoes is the central state switch: command 1 prepares a new record, 3 enters editing,
' and 4 returns to viewing and logs field changes. Alterar and Cancelar route through it, Cancelar
' may instead go through Localizar, Excluir ends in Novo, and every method here reports failures
' through Trata_Erros instead of letting them propagate.
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports Newtonsoft

Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

#Region "Inicialização do Formulário"

    ''' <summary>
    ''' Opens the permission row for this form and the current user. When insert, delete and alter
    ''' are all denied, it appends " - SOMENTE LEITURA" to the window title. TbPermissoes stays open
    ''' so later checks can read it.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            ' The Fields reads below use the recordset's current row, so an empty result makes
            ' them raise, and control ends in the Catch.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Sql)
            Sql = String.Empty
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then Text = Text & " - SOMENTE LEITURA"

        Catch Exc As Exception

            Trata_Erros(Exc.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function    'OK

    ''' <summary>
    ''' Button icons come by fixed index from the main form's shared image list. If an index such as
    ''' 60 or 96 is missing, the exception skips every assignment after it.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)


        Catch Exc As Exception

            Trata_Erros(Exc.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub  'OK

#End Region

#Region "Controle do Foamulário"

    ''' <summary>
    ''' Comando values: 1 is a new record, 3 is edit and 4 is view after load or save. Any other
    ''' value only updates the status text. A user with no insert, alter or delete right always gets
    ''' locked fields and disabled New, Save, Edit and Delete, whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to length one clears the change baseline, so
                        ' the next command 4 only stores a baseline and records no history.
                        ReDim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0)
                        Cod_Item_Ordem_Compra = 0
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        Formata_Campos()
                        ' The launch date comes from the server clock rather than the workstation.
                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter permission, command 3 leaves the buttons and fields
                        ' unchanged.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4

                        ' Habilita_Campo mode 2 locks the fields for viewing, and mode 1 unlocks
                        ' them for input.
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        Formata_Campos()
                        ' Captures the current screen values as the new snapshot for change
                        ' tracking.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Example: after a new record, Anterior has length 1, so history is
                        ' skipped. After a later edit and save, Anterior holds the earlier screen,
                        ' and both snapshots are passed with the record code in lbl_Cod.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PRE_CALCULO_IMPORTACAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline that the next command 4
                        ' compares against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception

            Trata_Erros(Exc.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub    '--- Ok

    ''' <summary>
    ''' An unsaved record (lbl_Cod not numeric) is saved first, and printing stops if that still
    ''' yields no code. A saved record in edit mode (Edit disabled) triggers a save prompt when the
    ''' user may alter.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If

            ' The report filter needs a numeric purchase order, so printing stops without one.
            If Not IsNumeric(ed_Ordem_Compra.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' For example, order 1234 gives the selection formula
            ' "{SEL_PRE_CALCULO_IMPORTACAO.CD_ORDEM_COMPRA} = 1234".
            Ds_Formula_Relatorio = "{SEL_PRE_CALCULO_IMPORTACAO.CD_ORDEM_COMPRA} = " & ed_Ordem_Compra.Text
            Centra_Relatorio("rel_Pre_Calculo.lay", "DADOS DO PRÉ-CALCULO.", "Relatório de Pré-Calculo", New Opcoes_Relatorio(True, True), "", 0)

        Catch Exc As Exception

            Trata_Erros(Exc.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The Edit-button guard also stops keyboard or menu calls when Controla_Botoes has not granted
    ''' editing.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            ' Focus is moved only when the field is enabled, since focusing a disabled control has
            ' no effect.
            If txt_Codigo.Enabled Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception

            Trata_Erros(Exc.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub    'ok

    ''' <summary>
    ''' A saved record is reloaded from the database through Localizar, which drops unsaved edits.
    ''' An unsaved form is reset and returned to the new-record state.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Exc As Exception

            Trata_Erros(Exc.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub   'ok

    ''' <summary>
    ''' A saved record is deleted after a confirmation whose default button is No. An unsaved one
    ''' only asks whether to abandon it. Both paths then reset the form through Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Pré-Cálculo Nr. : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                ' The delete is keyed on the record code, so code 57 yields the condition
                ' "(CD_PRE_CALCULO = 57)".
                Deleta_Dados("TBL_PRE_CALCULO_IMPORTACAO", "(CD_PRE_CALCULO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Novo(2)
            If txt_Codigo.Enabled Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception

            Trata_Erros(Exc.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub  ' Ok

#End Region

End Class
