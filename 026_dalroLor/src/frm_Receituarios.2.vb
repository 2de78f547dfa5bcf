' Three private members of the prescriptions form check the current user's rights, assign toolbar
' icons and set which buttons and fields are usable. The permissions recordset TbPermissoes is
' shared state: Get_Permissao_User_OLD fills it from the permissions view, and Controla_Botoes
' reads its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags, so it must already be open when buttons are
' configured. On save or cancel, Controla_Botoes also compares screen snapshots and records the
' differences for TBL_RECEITUARIOS_GERADOS. Each member sends exceptions to Procedures.Trata_Erros
' with its own method name and stops there.
Imports ADODB
Imports Newtonsoft.Json
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports Mivorio.FormBase

Imports Mivorio.Empresarial.Design.View.MyToolStrip
Imports CrystalDecisions.CrystalReports.Engine

Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.View.DataGridView
Imports Mivorio.Empresarial.UI.MessageBox
Imports System.Drawing.Drawing2D


Partial Public Class frm_Receituarios
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The view is filtered by this form's Name and the current user's code, so one row
            ' holds the flags for this form.
            Dim SQL_Sentenca As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL_Sentenca)
            SQL_Sentenca = String.Empty


            ' Only the current row is read, and the caption gets the read-only suffix only when
            ' all three flags are false.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If


        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()

        Try

            ' The icons come from fixed positions in the main form's shared image list. If the
            ' list is shorter than an index, Item throws, the handler reports it, and buttons
            ' after that point keep no image.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' Computed once before branching. It decides Salvar in the new-record case and Editar
            ' after save or cancel.
            Dim vPermiteAlterar As Boolean = PermiteAlterarReceituario()

            ' A user with no include, delete or edit right gets mode 2, the same mode used after
            ' save or cancel, whatever Comando is.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then

                Call Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' Only codes 1, 3 and 4 are handled. Any other value, such as 2, leaves buttons
                ' and fields unchanged and only updates the status text.
                Select Case Comando

                    Case 1 ' Novo

                        If TbPermissoes("X_INCLUIR").Value = True Then

                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = vPermiteAlterar
                            btn_Excluir.Enabled = True
                        Else

                            Call Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Resetting both snapshots to one-element arrays gives them Length 1. At
                        ' the next command 4, Anterior still has Length 1, so no change log is
                        ' written for a new record; only the later saves of that record are
                        ' compared.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Without include rights the fields were set to mode 2, so focus is only
                        ' moved when the product box is usable.
                        If Me.txt_Produto.Enabled Then
                            Me.txt_Produto.Focus()
                        End If
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' Alterar

                        ' Without the edit right, command 3 changes nothing.
                        If TbPermissoes("X_ALTERAR").Value = True Then

                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If


                    Case 4 ' Salvar / Cancelar

                        Call Procedures.Habilita_Campo(2, Me)

                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = vPermiteAlterar
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The current screen values are captured after the fields are set back to
                        ' mode 2.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        ' A previous snapshot longer than one element means real data was loaded,
                        ' so the old and new values are written as a change history keyed by
                        ' lbl_Cod.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_RECEITUARIOS_GERADOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline that the next save or cancel
                        ' is compared against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If


            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
