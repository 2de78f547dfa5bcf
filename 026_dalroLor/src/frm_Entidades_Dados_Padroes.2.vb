' Drives the default-data screen for an entity: it reads this user's permission row for the form,
' sets the toolbar images, and switches buttons and field editing between new, edit and idle
' states. Each action method funnels into Controla_Botoes, which reads the same TbPermissoes
' recordset, so that recordset must be opened before any button logic runs. Cancelar, Excluir and
' Relatorio choose their path from whether lbl_ID holds a number, which marks a record already
' saved. Field snapshots in Vetor_Dados_Atual and Vetor_Dados_Anterior are compared on return to
' the idle state to record change history, and every method reports exceptions through
' Procedures.Trata_Erros with its own name.
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.CentroCusto
Imports Mivorio.Empresarial.Repositorio
Imports System.Web
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DDA
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios.Bases
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.PlanoCodigoRef.PedidoPadrao
Imports Mivorio.Empresarial.UI.Pedidos
Imports Mivorio.Empresarial.UI.CentroCusto
Imports Mivorio.Empresarial.Negocios.PlanoCodigoRef.CentroCusto
Imports Mivorio.Empresarial.BD


Partial Public Class frm_Entidades_Dados_Padroes
    Inherits System.Windows.Forms.Form

#Region "Declaração das Variáveis de Controle"
#End Region

#Region "Funções e Subrotinas"
    ''' <summary>
    ''' Opens this user's permission row for the form into TbPermissoes and labels the caption
    ''' read-only when insert, delete and alter are all denied.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is the ADO client-side cursor, so the selected rows are held in
                ' the local recordset.
                .CursorLocation = 3
            End With

            Dim SQl_Command As String

            ' The filter pairs Me.Name with the logged-in user code, so each form and user
            ' combination selects its own permission row.
            SQl_Command = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                        "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " &
                              "(CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQl_Command)

            SQl_Command = String.Empty

            ' Only when all three flags are False is the caption changed; any single True leaves
            ' it as it was.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text &= " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            ' The method name is appended so the error handler can show where the exception
            ' occurred.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Indexes are positions in the shared frm_Principal.img_Menus list; index 3 is not used here
    ''' and the history button takes index 96, so a list with fewer images raises an exception that
    ''' goes to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando picks the target state: 1 for a new record, 3 for editing, 4 for the idle state
    ''' labelled Excluir/Cancelar; any other value changes only the status text. The read-only check
    ''' runs first and overrides Comando entirely.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'SOMENTE LEITURA
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Mode 2 of Habilita_Campo is the one used wherever editing is not allowed, and
                ' all four editing buttons are switched off whatever Comando asked for.
                Call Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo - Novo(0)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Procedures.Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to a single element marks that no earlier saved
                        ' state exists, so the length check in case 4 skips writing history for
                        ' this entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        If txt_Empresa.Enabled = True Then
                            txt_Empresa.Focus()
                        End If

                        Call Formata_Campos()

                        'Limpando Erros
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Editar - Alterar(2)
                        ' Without alter permission this case leaves every button and field
                        ' unchanged.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            btn_Editar.Enabled = False

                            ' Delete is offered during editing only when the user also holds
                            ' X_EXCLUIR.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If

                    Case 4 'Excluir/Cancelar - Nada(2)
                        'PEGA DADOS NA TELA PARA VETOR ATUAL
                        Call Procedures.Habilita_Campo(2, Me)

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

                        'Limpando Erros
                        frm_Principal.ErrorProvider.Clear()

                        ' Captures the field values as they are now shown on screen.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        ' A length above 1 means a real baseline exists; for example, right after
                        ' case 1 the baseline has length 1 and nothing is logged, whereas a
                        ' baseline holding several field values is compared with the new snapshot
                        ' and written as history for the row in lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_DADOS_PADROES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Assigning the array makes both variables refer to the same snapshot,
                        ' which becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' A non-numeric ID means the record was never saved, so it is saved first; if the ID
            ' is still not numeric afterwards, no record was produced and no report is printed.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                'Item Nulo
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_ID.Text) Then Exit Sub
            Else
                ' For an existing record, saving is offered only when the user may alter and the
                ' Edit button is disabled, which is the state Controla_Botoes sets while editing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Crystal Reports selection formula that limits the report to the entity shown in
            ' ed_Entidade.
            Variaveis.Ds_Formula_Relatorio = "{SEL_ENTIDADES_DADOS_PADROES.CD_ENTIDADE} = " & ed_Entidade.Text

            Call Procedures.Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes", Nothing, "", 0)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when Edit is enabled, so clicking again while already editing does nothing.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Me.btn_Editar.Enabled = True Then
                Call Controla_Botoes(3)

                If Me.txt_Empresa.Enabled = True Then
                    Me.txt_Empresa.Focus()
                End If

                st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A saved record is reloaded by its ID through Localizar, discarding unsaved edits; an
            ' unsaved entry is reset by Type_Cast and returned to the new-record state.
            If IsNumeric(Me.lbl_ID.Text) Then
                Variaveis.Codigo_Pesquisado = CLng(Me.lbl_ID.Text)

                Call Localizar()

            Else
                Call Procedures.Type_Cast(Me)

                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            'Se o Botão Novo Estiver Habilitado Significa que não existem dados a Excluir
            If Me.btn_Excluir.Enabled = True Then
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                ' An existing record is deleted after a confirmation whose default button is No;
                ' an unsaved entry only asks whether to abandon it.
                If IsNumeric(lbl_ID.Text) Then
                    If MsgBox("Confirma Exclusão das Configurações Padrões?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If

                    Call Procedures.Loading_Inicia(False)

                    ' The row is removed by its key taken from lbl_ID.
                    Call Procedures.Deleta_Dados("TBL_ENTIDADES_DADOS_PADROES", "(CD_ID = " & lbl_ID.Text & ")")

                    'REMOVE DO TOTALIZADOR
                    Linha_Atual -= 1
                Else
                    If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                End If

                ' Both paths refresh the totals and open a blank entry through Novo(2);
                ' Linha_Atual was decremented beforehand only for a real deletion, so the count
                ' reflects the removed row.
                Call Carrega_Totais_Itens()

                Call Novo(2)

                If Me.txt_Empresa.Enabled = True Then
                    Me.txt_Empresa.Focus()
                End If

                st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
End Class
