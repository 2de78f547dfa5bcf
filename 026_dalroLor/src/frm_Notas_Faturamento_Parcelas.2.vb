' Manages user permissions and button state for the invoice installment screen.
' Get_Permissao_User_OLD opens the shared TbPermissoes recordset on the current user's row for
' this form. Controla_Botoes then reads that row's Consultar, Incluir and Alterar flags, so the
' recordset must be open on a row before any button command runs. Controla_Botoes switches the
' form among new, edit and read-only states, and on save compares screen snapshots kept in
' Vetor_Dados_Atual and Vetor_Dados_Anterior to record change history. Carrega_Imagens assigns
' toolbar icons by fixed index from the main form's image list.
#Region "Imports"
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports dalroLor.ConexaoBd
Imports ADODB
Imports dalroLor.Biblioteca
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports dalroLor.Funcoes
#End Region

Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

    ' Habilita_Campo modes (1 edit, 2 read-only) and Controla_Botoes commands (1 new, 3 edit, 4 record shown).
    Private Class Enumerados
        Public Enum MyEnum As Byte
            HABILITA = 1
            DESABILITA = 2
        End Enum
        ''' <summary>
        ''' No member has value 2, so Controla_Botoes called with 2 matches no Case and only updates
        ''' the status text.
        ''' </summary>
        Public Enum Tipo_Botao As Byte
            NOVO = 1
            ALTERAR = 3
            SALVAR = 4
        End Enum
    End Class

#Region "Segurança do Sistema"
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Buscando as Permissões do Usuário sobre a Tela Atual..."
            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Filters on this form's name and the logged-in user's code. Only the current
                ' row's flags are read below.
                Dim Sql As String = "SELECT *" & _
                                    "  FROM Usuarios_Permissoes" & _
                                    " WHERE Tela   = '" & Me.Name & "'" & _
                                    "   AND Codigo = " & Codigo_Usuario & " AND TP_Conexao = 'N'"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
                ' When all three flags are false the title is marked. Controla_Botoes applies the
                ' same all-false test to lock the whole form.
                If .Fields("Consultar").Value = False And _
                .Fields("Incluir").Value = False And _
                .Fields("Alterar").Value = False Then
                    Me.Text = Me.Text & " [SEM ACESSO]"
                End If

            End With
        Catch Ex As Exception
            ' Errors are passed to Trata_Erros with the method and form names and are not
            ' rethrown, so the form stays open.
            Call Trata_Erros(Ex.Message & "-" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Function
#End Region

#Region "Carrega Imagens dos Botões"
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus

            ' The indexes are positions in frm_Principal.img_Menus, so reordering that list
            ' changes these icons. An index out of range throws, which leaves the remaining
            ' buttons without images.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_GerarParcelas.Image = frm_Principal.img_Menus.Images(11)
            btn_Duplicata.Image = frm_Principal.img_Menus.Images(28)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & "-" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Controla Botões Adm"
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Controlando as Permissões de Uso do Usuário..."
            Application.DoEvents()
            ' Verifica se o Usuário Tem Acesso a Essa Tela - Desabilita Todos Os Controles
            If TbPermissoes("Consultar").Value = False And TbPermissoes("Incluir").Value = False And TbPermissoes("Alterar").Value = False Then
                Call Habilita_Campo(Enumerados.MyEnum.DESABILITA, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case Enumerados.Tipo_Botao.NOVO
                        ' In NOVO, Salvar and Excluir follow the Incluir flag, while Novo and
                        ' Editar are always disabled.
                        If TbPermissoes("Incluir").Value = True Then
                            Call Habilita_Campo(Enumerados.MyEnum.HABILITA, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(Enumerados.MyEnum.DESABILITA, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Shrinking both snapshots to one element means the first save after NOVO
                        ' sees Length 1, which is not greater than 1. That save skips the history
                        ' write and only stores the baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ed_NrParcela.Text = ""
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    ' Without the Alterar flag this case changes nothing, leaving controls and
                    ' buttons as they were. Excluir here depends on the Incluir flag, not Alterar.
                    Case Enumerados.Tipo_Botao.ALTERAR
                        If TbPermissoes("Alterar").Value = True Then
                            Call Habilita_Campo(Enumerados.MyEnum.HABILITA, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("Incluir").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If

                    Case Enumerados.Tipo_Botao.SALVAR
                        ' After a save the form is read-only. Novo follows Consultar, Editar
                        ' follows Alterar, and Salvar, Excluir and Cancelar are always off.
                        Call Habilita_Campo(Enumerados.MyEnum.DESABILITA, Me)
                        If TbPermissoes("Consultar").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False
                        If TbPermissoes("Alterar").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' For example, after NOVO then SALVAR, Anterior has length 1, so nothing
                        ' is logged. After ALTERAR then SALVAR, Anterior holds the earlier
                        ' snapshot, so the old and new values are passed to Grava_Vetor_Dados_Tela
                        ' under lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, System.Reflection.MethodInfo.GetCurrentMethod.Name, lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The snapshot just taken becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' Reached only when no exception occurred; otherwise the status keeps its last
            ' message.
            st_Status.Text = "Pronto"
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & "-" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region


End Class
