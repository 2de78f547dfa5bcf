' Drives a form that sets X_METODO = 1 for a user group on every form listed in the grid of the
' selected tab, and also manages which almoxarifados that group may access. The bulk update builds
' one batch of UPDATE statements and refreshes with Pesquisar(True). The almoxarifado part works
' in steps: a code is typed or picked in the search dialog, validated against
' _buscaAlmoxarifadoServico, added through the same service, and the grid is then reloaded. Every
' path reads the group code from frm_Usuarios_Grupo.lbl_Cod.Text. Add relies on _almoxarifados
' having been loaded by CarregarGridAlmoxarifado first. Exceptions go to Procedures.Trata_Erros
' with the method and form name.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Repositorio.Estoque.Almoxarifado

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one UPDATE per row of the grid on the current tab to Sql, separated by CRLF, and
    ''' sends the whole batch in a single Execute. Each statement uses the form code in column 0 of
    ''' that row and the group code from the label. For example, rows holding 12 and 15 with group 3
    ''' give two UPDATEs, for (12, 3) and (15, 3). A caption matching no case sends nothing but
    ''' still refreshes.
    ''' </summary>
    Private Sub btn_Metodo_Click(sender As Object, e As EventArgs) Handles btn_Metodo.Click
        Try
            Dim I As Integer = 0
            ' Sql starts empty and grows across the loop, so the first statement has no leading
            ' separator.
            Dim Sql As String = ""

            ' Dispatch is by the tab's caption text, so a renamed caption stops matching its case.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid leaves the method at once, so neither Execute nor
                    ' Pesquisar(True) runs.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Ajuda.RowCount - 1 Step 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' CLng throws on a non-numeric cell or label before Execute is reached, so
                        ' a failure while building means no statement of the batch is sent.
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Ajuda.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Faturamento.RowCount - 1 Step 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Faturamento.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Financeiro.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Financeiro.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Estoque.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Estoque.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Compras.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Compras.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Gerenciador.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Gerenciador.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Contabilidade.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Contabilidade.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_NFE.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_NFE.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Administracao.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Administracao.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                ' The "Arquivos" caption reads dgv_Acessos_Exportacao and "Cereais" reads
                ' dgv_Acessos_Agricola, so each caption is paired with its grid only here.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Exportacao.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Exportacao.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_CTE.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_CTE.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

                    For I = 0 To dgv_Acessos_Agricola.RowCount - 1 Step 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Agricola.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

            End Select
            ' Reloads the grids so they show the new flags; it is skipped when an exception jumps
            ' to the Catch.
            Pesquisar(True)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces _almoxarifados with the entries for the current group and binds them to the grid.
    ''' If CInt or the service throws, the previous list and binding stay in place.
    ''' </summary>
    Private Sub CarregarGridAlmoxarifado()
        Try
            _almoxarifados = _buscaAlmoxarifadoServico.BuscarAlmoxarifadosGrupoAcessos(CInt(frm_Usuarios_Grupo.lbl_Cod.Text))
            Me.grdAlmoxarifado.DataSource = _almoxarifados
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnAdicionarAlmoxarifado_Click(sender As Object, e As EventArgs) Handles btnAdicionarAlmoxarifado.Click
        Try
            ' Non-numeric text leaves without any message.
            If Not IsNumeric(txtAlmoxarifado.Text) Then Exit Sub

            ' The duplicate check runs against the in-memory list, not the database, and compares
            ' codes with the text box and label text through VB implicit conversion.
            If _almoxarifados.FindAll(New Predicate(Of AcessosGrupoAlmoxarifado)(Function(x) x.CodigoAlmoxarifado = txtAlmoxarifado.Text AndAlso x.CodigoGrupo = frm_Usuarios_Grupo.lbl_Cod.Text)).Count > 0 Then
                MsgBox("Já Existe um Almoxarifado com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim almoxarifadoGrupoAcesso As New AcessosGrupoAlmoxarifado
            almoxarifadoGrupoAcesso.CodigoAlmoxarifado = CInt(txtAlmoxarifado.Text)
            almoxarifadoGrupoAcesso.CodigoGrupo = CInt(frm_Usuarios_Grupo.lbl_Cod.Text)
            ' The description is whatever lblAlmoxarifado currently shows, as filled by validation
            ' or the search; it is not looked up again here.
            almoxarifadoGrupoAcesso.DescricaoAlmoxarifado = lblAlmoxarifado.Text

            _buscaAlmoxarifadoServico.InserirAlmoxarifadoAcessoGrupo(almoxarifadoGrupoAcesso)

            ' Reloading makes the new entry visible and puts it in the list the next duplicate
            ' check reads.
            CarregarGridAlmoxarifado()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A code containing ';' is shown as a multiple selection without a lookup. Otherwise the
    ''' lookup is delegated to FuncoesPraticagem.BuscaNomePesquisaSecundaria, and the field's error
    ''' marker is cleared only when that call returns True.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, ByVal nomeTabela As String, ByVal campoPesquisa As String,
                           ByVal campoPesquisaNome As String, Optional ByVal filtroAdicional As String = "")

        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
            Exit Sub
        End If

        If FuncoesPraticagem.BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisa, campoPesquisaNome, "", True, False) Then
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>
    ''' Opens the shared search dialog over TBL_MATERIAIS_ALMOXARIFADO with code and description
    ''' columns. frm_Nome and Codigo_Pesquisado are set before the dialog opens, and
    ''' codigos_Pesquisados is read after it closes.
    ''' </summary>
    Private Sub btnPesquisaAlmoxarifado_Click(sender As Object, e As EventArgs) Handles btnPesquisaAlmoxarifado.Click
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0
            Dim pesquisa As New ParametrosPesquisa

            pesquisa.tituloFormulario = "Pesquisa de Vendedores"
            pesquisa.AdicionarColunaGrid("Codigo Almoxarifado", "CD_ALMOXARIFADO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            pesquisa.AdicionarColunaGrid("Descrição Almoxarifado", "DS_ALMOXARIFADO", False, 1400, True, True, DataGridViewContentAlignment.NotSet)

            pesquisa.tabelaPesquisa = "TBL_MATERIAIS_ALMOXARIFADO"
            pesquisa.sqlPesquisa = "SELECT CD_ALMOXARIFADO, DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO"

            Dim fPesquisa = New frmPesquisaPadraoPraticagem(pesquisa, 0)
            fPesquisa.ShowDialog()

            ' In VB, comparing a String with = Nothing is also true for an empty string, so both a
            ' missing and an empty result leave the text box unchanged.
            If codigos_Pesquisados = Nothing Then Exit Sub

            ' If the returned text contains ';', BuscarNome shows the multiple-selection text
            ' instead of a name.
            txtAlmoxarifado.Text = codigos_Pesquisados

            If codigos_Pesquisados.Length > 0 Then
                BuscarNome(txtAlmoxarifado, lblAlmoxarifado, "TBL_MATERIAIS_ALMOXARIFADO", "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "")
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtAlmoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAlmoxarifado.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the search. Enter calls validation directly with a fresh
            ' CancelEventArgs, so a Cancel set there does not hold focus.
            If e.KeyCode = Cd_Campo_Pesq Then Call btnPesquisaAlmoxarifado_Click(sender, e)
            If e.KeyCode = Keys.Enter Then Call txtAlmoxarifado_Validating(New Object(), New CancelEventArgs())
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtAlmoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAlmoxarifado.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original character's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A numeric code is looked up through the service. When it is not found, the error marker is
    ''' set and e.Cancel keeps focus in the field; when it is found, the label is filled and the
    ''' marker cleared.
    ''' </summary>
    Private Sub txtAlmoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txtAlmoxarifado.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely, leaving the label and marker
            ' as they were.
            If txtAlmoxarifado.Text = txt_DescCampo Then Exit Sub
            If (IsNumeric(txtAlmoxarifado.Text)) Then
                dim almoxarifado = _buscaAlmoxarifadoServico.BuscarAlmoxarifado(txtAlmoxarifado.Text)

                If (almoxarifado Is Nothing) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "Nenhuma Almoxarifado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lblAlmoxarifado.Text = almoxarifado.DescricaoAlmoxarifado
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                ' For non-numeric text the label is cleared and the marker set, but Cancel is not
                ' set, so focus can still leave the field.
                lblAlmoxarifado.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
