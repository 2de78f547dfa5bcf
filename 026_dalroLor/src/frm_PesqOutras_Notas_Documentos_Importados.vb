''' <summary>
''' Lists the imported documents linked to the note currently open in frm_Outras_Notas, using the
''' code shown in that form's lbl_Cod label. On Load, three grid column headers are centred. On
''' Shown, menu images, menu tips and the saved form settings are applied, and then the search runs
''' once. The search fills a DataSet through Set_Data_Pesquisa and binds one BindingSource to both
''' the navigation bar and the grid. The search button sends the Cd_Pesquisar key as a keystroke,
''' which the KeyDown handler answers by running the same search.
''' </summary>
Public Class frm_PesqOutras_Notas_Documentos_Importados
    Private Sub Carrega_Imagens()
        Try
            'Rotina Responsável em Carregar as Imagens dos Botões do Menu
            Nav_Bar.ImageList = frm_Principal.img_Menus
            ' Images 3, 7, 8 and 9 must exist in frm_Principal.img_Menus; a shorter list raises an
            ' error that is reported through Trata_Erros.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Pesquisar()
        Try
            ' Declaração de Variáveis e Definições de Objetos.
            Dim condicao As String
            Dim conjunto As New DataSet
            Dim sBindSource As New BindingSource

            ' Inicializando Variáveis.
            condicao = "(CD_NOTA = " & Val(frm_Outras_Notas.lbl_Cod.Text) & ")"

            ' The condition already carries its own parentheses, so the WHERE clause ends up
            ' doubly wrapped, which SQL accepts.
            Dim cmd As String = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS WHERE (" & condicao & ") ORDER BY CD_ID"
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            ' Montando DataSet.
            Loading_Inicia(False)
            ' The table name passed here must match the one read back from conjunto.Tables below,
            ' or that lookup returns Nothing and the binding fails.
            Set_Data_Pesquisa(cmd, conjunto, "TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS", 0L)

            ' Montando BindSource.
            sBindSource.DataSource = conjunto
            sBindSource.DataMember = conjunto.Tables("TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS").TableName

            ' Runs on the BindingSource before it is attached to the navigation bar and the grid.
            Ordenar_Dados_Configuracao_Usuario(sBindSource)

            ' Montando Grids.
            Nav_Bar.BindingSource = sBindSource
            ' Because both controls share one BindingSource, moving through the navigation bar
            ' moves the grid's current row as well.
            dgv_Pesquisa.DataSource = sBindSource

            ' Verificação de Registros Localizados.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If
            Loading_Fim(False)

            condicao = String.Empty
            cmd = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try

            ' Each named column must already exist in the grid; a missing name throws, and the
            ' error is reported.
            dgv_Pesquisa.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ITEM_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_LANCAMENTO_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Set during Load, before Pesquisar binds data, so the grid keeps its designed columns
            ' instead of adding one per table field.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqOutras_Notas_Documentos_Importados_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' These shared values are cleared so that no other code still sees this form as the
            ' open or calling form.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqOutras_Notas_Documentos_Importados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift = 0 is true only when Shift is not held, so Shift with the search key does
            ' nothing here.
            If (e.KeyCode = Cd_Pesquisar) And e.Shift = 0 Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqOutras_Notas_Documentos_Importados_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case 13                            ' ENTER
                    ' Enter is marked handled so it has no further effect on the form.
                    e.Handled = True
                Case 27                                 ' ESC
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqOutras_Notas_Documentos_Importados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alinha_Header()
    End Sub

    Private Sub frm_PesqOutras_Notas_Documentos_Importados_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)
            Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The key description is wrapped in braces, the SendKeys syntax for a named key, so
            ' the search runs through the same KeyDown path as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Saindo da Função.
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Shows table information for the same table that Pesquisar queries.
            Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS", "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
