' Sets up the toolbar and field state of this screen from the current user's permissions.
' Get_Permissao_User_OLD opens TbPermissoes for this form and user, and adds a read-only mark to
' the title when the include, delete and alter flags are all false. Controla_Botoes reads that
' same shared recordset on every call, so the recordset must be open before the buttons are
' configured. Carrega_Imagens assigns toolbar icons from the main form's image list by fixed
' index. Each method sends failures to Trata_Erros with its own name instead of rethrowing.
Imports ADODB
Imports MRG.Controls.UI
Imports Newtonsoft.Json
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoBigData.src.Demandar
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.IntegracaoDeskManager.DeskManager
Imports Mivorio.Empresarial.IntegracaoDeskManager.Entidades
Imports Mivorio.Empresarial.IntegracaoDeskManager.Entidades.Listas
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoTalroLix.Entidade.RequestEntidade
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports ReservaOrdemServicoEntidades = nMivorioEmpresarial.Mivorio.Empresarial.Entities.ControleItensReservadosOrdemServico

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The return value stays Nothing, so callers get 0; the useful result is the side effect of
    ''' leaving TbPermissoes open on the row for this form name and Codigo_Usuario.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            Get_Permissao_User_OLD = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor keeps the rows available for later reads by
                ' Controla_Botoes.
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " +
                "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

                Sql = String.Empty

                ' Only the current row, the first after opening, is checked; the suffix is
                ' appended each time this runs.
                If (.Fields("X_INCLUIR").Value = False) And (.Fields("X_EXCLUIR").Value = False) And (.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Every index below must exist in img_Menus; an out-of-range index raises and ends the
            ' method, so later buttons keep their previous image.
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
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Unificar_Cadastro.Image = frm_Principal.img_Menus.Images(80)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_ImportarDoc.Image = frm_Principal.img_Menus.Images(60)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When all three flags are False the form is locked whatever Comando is, and the
            ' Select below is skipped.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Comando 1 prepares a new record, 3 enables editing of the loaded one, and 4
                ' returns to browse mode; any other value changes no buttons but still runs the
                ' panel check below.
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
                        Configura_Campos(Me)
                        ' Both vectors become one element long, which is what case 4 tests to
                        ' decide whether a prior snapshot exists to compare.
                        ReDim Vetor_Dados_Atual(0) ' APAGA VETOR E RECOMEÇA GRAVAÇÃO
                        ReDim Vetor_Dados_Anterior(0) ' APAGA VETOR E RECOMEÇA GRAVAÇÃO
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        cmb_Ativo.SelectedIndex = 1
                        ' Fills the code field from Busca_MaxItem over CD_MATERIAL in
                        ' TBL_MATERIAIS before the user types anything.
                        txt_Codigo.Text = (Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", ""))
                        Formata_Campos()
                        FormatarCampoFilial(False)
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without alter permission this case does nothing, so the buttons stay as
                        ' they were.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            FormatarCampoFilial(True)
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
                        FormatarCampoFilial(True)
                        ' Takes a snapshot of the screen values after Formata_Campos has run.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Example: after Comando 1, Anterior has length 1, so the first return to
                        ' browse mode writes no history and only stores the snapshot. A later edit
                        ' followed by Comando 4 finds Anterior longer than 1 and passes both
                        ' snapshots to Grava_Vetor_Dados_Tela, keyed by txt_Codigo.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' This assigns the same array reference, so the current snapshot becomes
                        ' the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            ' The retained-ISS panel appears only when the root municipality code equals this
            ' exact string; the check runs on every call, including the read-only path.
            If ObterCodigoRaizMunicipio() = "3548708" _
            Then
                pnlValorIssRetido.Visible = True
            Else
                pnlValorIssRetido.Visible = False
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
