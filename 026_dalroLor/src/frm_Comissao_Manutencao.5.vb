Imports ADODB
Imports nMivorio.TabOrder
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Comissao_Manutencao
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads X_SERVICO for the temporary row matching both the material code and the origin id,
    ''' joined to TBL_MATERIAIS on CD_MATERIAL, and converts it to Boolean. Both arguments are
    ''' untyped and go straight into the SQL text, so they must already hold numeric codes.
    ''' </summary>
    Private Function ValidaServico(CodMaterial, CodIdOrigem) As Boolean
        Return New Mivorio.Empresarial.Repositorio.RepositorioBase().BuscarPorQuery(Of Boolean)($"SELECT MATERIAIS.X_SERVICO FROM SRE_TMP_MANUTENCAO_COMISSAO_FATURAMENTO TMP JOIN TBL_MATERIAIS MATERIAIS ON TMP.CD_MATERIAL = MATERIAIS.CD_MATERIAL WHERE TMP.CD_MATERIAL = {CodMaterial} AND TMP.CD_ID_ORIGEM = {CodIdOrigem}")
    End Function

#Region " Formatação "

    Private Sub Alinha_Header()
        Try
            ' Turns off automatic column creation, so the grid shows only the columns defined at
            ' design time even when its data source has more fields.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Only decimal and numeric data types are reformatted; any other Tipo_Dados value
            ' leaves txt_Para exactly as typed.
            Select Case Tipo_Dados
                Case "decimal", "numeric"
                    ' Non-numeric input is replaced with 0 first so Format always gets a number.
                    ' For example "abc" becomes 0 and then "0.00".
                    If Not IsNumeric(txt_Para.Text) Then
                        txt_Para.Text = 0
                    End If

                    ' The "Standard" format gives thousands separators and two decimals, so
                    ' "1234.5" shows as "1,234.50" under an English culture. Separators follow the
                    ' current culture.
                    Me.txt_Para.Text = Format(txt_Para.Text, "Standard")
            End Select

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub frm_Comissao_Manutencao_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Comissao_Manutencao_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut only fires when Shift is not held. e.Handled stays False, so the key
            ' still goes on to the next handler.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Call Localizar()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the DBO temporary table name and the SRE_ name that ValidaServico
                ' queries. The Exit Sub after it stops the Sair check from running for the same
                ' key.
                Call Informacao_Tabelas(Me,
                                        "TMP_MANUTENCAO_COMISSAO_FATURAMENTO",
                                        "SRE_TMP_MANUTENCAO_COMISSAO_FATURAMENTO")

                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Call Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Comissao_Manutencao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Named keys have to be wrapped in braces for SendKeys. The key name comes from
            ' Busca_Descricao_Tecla, so the button and the keyboard shortcut go through the same
            ' key code.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            ' Cd_Ajuda has no branch in the form's KeyDown handler, so any response to this key
            ' comes from handling outside this form.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region " Abertura do Formulário "

    Private Sub frm_Comissao_Manutencao_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim Esquema As TabOrderManager.TabScheme
        ' The tab manager is built on this form before the Try, so a failure while creating it is
        ' not caught by the handler below.
        Dim Tab As TabOrderManager = New TabOrderManager(Me)

        Try
            'Criação do tabOrder
            Esquema = TabOrderManager.TabScheme.DownFirst
            ' DownFirst orders the tab stops down each column before moving across, based on where
            ' the controls sit on the form.
            Tab.SetTabOrder(Esquema)


            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            Call Alinha_Header()

            ' Deletes only the current user's rows, so each opening starts with an empty grid and
            ' other users' temporary rows are left alone. Codigo_Usuario is concatenated into the
            ' SQL as a number.
            CnBanco.Execute("DELETE FROM DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO WHERE CD_USUARIO = " & Codigo_Usuario)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Executar "

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ' The False argument is passed on to Atualiza_Tabela_Temporaria unchanged. This handler
        ' has no Try block of its own.
        Call Atualiza_Tabela_Temporaria(False)
    End Sub

#End Region

#Region " Marca "

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        Call ComFocus(Me, Me.txt_Marca, "Código da Marca.", 1)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        Call SemFocus(Me, Me.txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            ' The search key opens the same lookup as clicking the Marca button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Marca_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' Each typed character is passed through Numeros, and the code it returns replaces the
        ' key. Sub-Grupo and Produto use NumerosP instead.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Marca_Validating(sender As Object, e As CancelEventArgs) Handles txt_Marca.Validating
        Dim TbMarca As ADODB.Recordset
        Dim sSql As String

        Try
            ' When the box still holds the text in txt_DescCampo, validation is skipped entirely:
            ' no lookup, no label change and no error change.
            If txt_Marca.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Marca.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()

                TbMarca = New ADODB.Recordset
                With TbMarca
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount reliable, and the not-found test
                    ' below depends on that count.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only active brands (X_ATIVO = 1) are accepted. An existing but inactive
                    ' brand code gets the same not-found error.
                    sSql = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMarca, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the box until the code is
                        ' corrected or cleared.
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                TbMarca = Nothing
            Else
                lbl_Marca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click
        Try
            ' Stores the form name with a "_Marca" suffix before opening the shared search form.
            ' The Sub-Grupo and Produto buttons store the plain form name instead.
            Variaveis.frm_Nome = Me.Name & "_Marca"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Sub-Grupo "

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        Call ComFocus(Me, Me.txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, Me.txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' Typed characters go through NumerosP, which returns the character code that replaces the
        ' key.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SubGrupo_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating
        Dim TbSubGrupo As ADODB.Recordset
        Dim sSql As String

        Try
            If txt_SubGrupo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_SubGrupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()

                TbSubGrupo = New ADODB.Recordset
                With TbSubGrupo
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Like the brand lookup, only active sub-groups pass. Only DS_SUBGRUPO is read
                    ' from the result, even though CD_SUBGRUPO is selected too.
                    sSql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSubGrupo, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A code that is not found leaves the previous lbl_SubGrupo text in place
                        ' and only sets the error icon.
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                TbSubGrupo = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' Opens the sub-group search form. Variaveis.frm_Nome was set on the line above so
            ' that form knows which form called it.
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Produto "

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, Me.txt_Produto, "Código do Produto.", 1)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, Me.txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Dim TbProduto As ADODB.Recordset
        Dim sSql As String

        Try
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                TbProduto = New ADODB.Recordset
                With TbProduto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' SEL_MATERIAIS is queried without an X_ATIVO filter, so any code present in
                    ' it is accepted.
                    sSql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & txt_Produto.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbProduto, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                TbProduto = Nothing
            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to the Validating events of both txt_Produto and txt_Servico, and in either case it
    ''' reads and reports on txt_Servico. Leaving txt_Produto therefore runs this check on the
    ''' Serviço box as well as the Produto check above.
    ''' </summary>
    Private Sub txt_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating, txt_Servico.Validating
        Dim TbProduto As ADODB.Recordset
        Dim sSql As String

        Try
            ' The same txt_DescCampo skip as the other boxes applies, but it is tested against
            ' txt_Servico.
            If txt_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Servico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                TbProduto = New ADODB.Recordset
                With TbProduto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Services are looked up in the same SEL_MATERIAIS view as products, by
                    ' CD_MATERIAL, so the only difference is the box and label updated.
                    sSql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & txt_Servico.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbProduto, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Serviço com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling here keeps focus in whichever box raised the event, which can
                        ' be txt_Produto when the Serviço code is invalid.
                        e.Cancel = True
                    Else
                        lbl_Servico.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                TbProduto = Nothing
            Else
                lbl_Servico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Consultores "

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Dim sSql As String

        Try
            ' Does nothing when the grid is empty, so no UPDATE is sent to the database without
            ' visible rows.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Marks every temporary row of this user for update (X_ATUALIZAR = 1). Rows of other
            ' users are untouched.
            sSql = "UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO SET X_ATUALIZAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario
            CnBanco.Execute(sSql)

            ' Reloads the grid so the check marks show the value just written to the table.
            Call Carrega_Grid()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Dim sSql As String

        Try
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Clears the update flag (X_ATUALIZAR = 0) on all of this user's temporary rows.
            sSql = "UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO SET X_ATUALIZAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario
            CnBanco.Execute(sSql)

            Call Carrega_Grid()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Limpar "

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Removes this user's temporary rows, the same delete the form runs on Load.
            CnBanco.Execute("DELETE FROM DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Type_Cast runs on the whole form before the grid is reloaded. Carrega_Grid then
            ' reads the now empty temporary table for this user.
            Call Type_Cast(Me)
            Call Carrega_Grid()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Alterar "

    Private Sub txt_Para_GotFocus(sender As Object, e As EventArgs) Handles txt_Para.GotFocus
        ' Passes 0 as the last argument, where the lookup code boxes pass 1.
        Call ComFocus(Me, Me.txt_Para, "Dados para Atualizar Campo do Produto.", 0)
    End Sub

#End Region

End Class
