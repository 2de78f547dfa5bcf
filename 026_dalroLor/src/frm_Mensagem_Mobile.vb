' Lets the user tick active seller users in one grid and store the same typed message once for
' each ticked user in TBL_MENSAGEM_MOBILE, and lists stored messages on a second tab. Both grids
' are filled by an OleDbDataAdapter into their own DataSet and BindingSource, and the single
' navigator bar is rebound to whichever grid was loaded last. The selected tab's caption decides
' which grid reloads, whether the tab is clicked or the search key is pressed. Message creation
' writes through an ADODB recordset on CnBanco rather than through the adapters. Most handlers
' send exceptions to Trata_Erros with the current method name.
Imports ADODB
Imports System.Data.OleDb

Public Class frm_Mensagem_Mobile
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario when the form loads; nothing else here reads it.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    Private Ds_Mensagem As New DataSet
    Private Bs_Mensagem As New BindingSource
    ''' <summary>
    ''' Replaced by a new adapter on every call to Carrega_Grid_Mensagem.
    ''' </summary>
    Private Dt_Adapter_Mensagem As OleDbDataAdapter
    Private Ds_Usuarios As New DataSet
    Private Bs_Usuarios As New BindingSource
    ''' <summary>
    ''' Replaced on every call to Carrega_Grid. btn_Gerar_Click only gets past its first check when
    ''' dgv_Usuario has rows, and that grid only gets rows here, so this adapter is always set by
    ''' then.
    ''' </summary>
    Private Dt_Adapter_Usuarios As OleDbDataAdapter

    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Gerar.Image = frm_Principal.img_Menus.Images(11)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads active sellers (X_VENDEDOR = 1 and X_ATIVO = 1) into dgv_Usuario. The constant 0 AS
    ''' X_GERAR gives every row an unticked X_GERAR cell; the user ticks it, and btn_Gerar_Click
    ''' reads it.
    ''' </summary>
    Public Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuários."
            ' Lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            Dim CmdLocal As New ADODB.Recordset
            Dim Sql As String = ""

            Loading_Inicia(False)

            ' Clear empties the rows but keeps the TBL_USUARIOS table, so Fill reloads that same
            ' table and the grid sees no stale rows.
            Ds_Usuarios.Clear()
            Sql = "SELECT CD_CODUSUARIO, DS_LOGIN, 0 AS X_GERAR FROM DBO.TBL_USUARIOS WHERE (X_VENDEDOR = 1) AND (X_ATIVO = 1)"

            Dt_Adapter_Usuarios = New OleDbDataAdapter(Sql, CnBanco.ConnectionString)
            Dt_Adapter_Usuarios.Fill(Ds_Usuarios, "TBL_USUARIOS")
            Bs_Usuarios.DataSource = Ds_Usuarios
            Bs_Usuarios.DataMember = Ds_Usuarios.Tables("TBL_USUARIOS").TableName
            ' Points the shared navigator at this grid and takes it away from the message grid.
            nav_Bar.BindingSource = Bs_Usuarios
            dgv_Usuario.DataSource = Bs_Usuarios

            Loading_Fim(False)
            Sql = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause from the typed user codes and the status combo, then reloads
    ''' dgv_Mensagem from the SEL_MENSAGEM_MOBILE view.
    ''' </summary>
    Public Sub Carrega_Grid_Mensagem()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Mensagens."
            Application.DoEvents()

            Dim CmdLocal As New ADODB.Recordset
            Dim Sql As String = ""
            ' This base condition means the clause is never empty, so the later pieces can always
            ' begin with AND.
            Dim strFiltro As String = "(CD_CODUSUARIO > 0)"

            ' Codes are separated by ";". Pieces that are not numeric are dropped, and CLng
            ' rewrites each one, e.g. "007" becomes "7". Typing "5;abc;12" gives (CD_CODUSUARIO >
            ' 0) AND (CD_CODUSUARIO = 5 OR CD_CODUSUARIO = 12). If no piece is numeric, the user
            ' filter is left out.
            If Trim(txt_Usuario.Text) <> "" Then
                Dim Codigos As New List(Of String)
                For Each Codigo As String In Split(txt_Usuario.Text, ";")
                    If IsNumeric(Codigo) Then Codigos.Add(CLng(Codigo).ToString())
                Next
                If Codigos.Count > 0 Then strFiltro = strFiltro & " AND (CD_CODUSUARIO = " + String.Join(" OR CD_CODUSUARIO = ", Codigos) + ")"
            End If

            ' Index 0 shows only pending messages and index 1 only the others. Any other index,
            ' including -1 when nothing is selected, adds no status filter.
            Select Case cmb_Status.SelectedIndex
                Case 0
                    strFiltro = strFiltro & " AND (X_PENDENTE = 1)"
                Case 1
                    strFiltro = strFiltro & " AND (X_PENDENTE = 0)"
                Case Else

            End Select

            Loading_Inicia(False)

            Ds_Mensagem.Clear()
            Sql = "SELECT CD_CODUSUARIO, DS_USUARIO, DS_MENSAGEM, DT_LEITURA, DS_STATUS FROM DBO.SEL_MENSAGEM_MOBILE WHERE " + strFiltro
            Dt_Adapter_Mensagem = New OleDbDataAdapter(Sql, CnBanco.ConnectionString)
            Dt_Adapter_Mensagem.Fill(Ds_Mensagem, "SEL_MENSAGEM_MOBILE")
            Bs_Mensagem.DataSource = Ds_Mensagem
            Bs_Mensagem.DataMember = Ds_Mensagem.Tables("SEL_MENSAGEM_MOBILE").TableName
            ' Rebinds the shared navigator to the message grid.
            nav_Bar.BindingSource = Bs_Mensagem
            dgv_Mensagem.DataSource = Bs_Mensagem
            Loading_Fim(False)
            Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs at Load, before either grid is bound. Turning AutoGenerateColumns off lets binding fill
    ''' only the designer-defined columns instead of adding one per query column.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Usuario.Columns("CD_CODUSUARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Usuario.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Usuario.AutoGenerateColumns = False

            dgv_Mensagem.Columns("CD_CODUSUARIO_MENSAGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Mensagem.Columns("DT_LEITURA_MENSAGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Mensagem.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key reloads the grid of the current tab. Matching is on the literal tab captions,
    ''' so renaming a tab silently stops its reload. The first If stands apart from the InfoTab/Sair
    ''' chain, so the search branch and one of those branches can both run on the same keystroke.
    ''' </summary>
    Private Sub frm_Mensagem_Mobile_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Select Case tab_Principal.SelectedTab.Text
                    Case "Relação de Vendedores"
                        Carrega_Grid()
                    Case "Mensagem Cadastradas"
                        Carrega_Grid_Mensagem()
                    Case Else

                End Select
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_MENSAGEM_MOBILE", "SEL_MENSAGEM_MOBILE")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Mensagem_Mobile_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order: permissions, navigator tips, header alignment, images, then saved form settings.
    ''' Alinha_Header must run here, before any grid is bound.
    ''' </summary>
    Private Sub frm_Mensagem_Mobile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the saved form settings again once the form is shown.
    ''' </summary>
    Private Sub frm_Mensagem_Mobile_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Carrega_Configuracoes_Formulario(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the date and message fields, asks for confirmation, then inserts one
    ''' TBL_MENSAGEM_MOBILE row for each user whose X_GERAR cell is 1.
    ''' </summary>
    Private Sub btn_Gerar_Click(sender As Object, e As EventArgs) Handles btn_Gerar.Click
        Try
            If dgv_Usuario.RowCount <= 0 Then Exit Sub

            ' Both checks run before the ErrorProvider is inspected, so both fields can be flagged
            ' in a single pass.
            If Not IsDate(txt_DtEmissao.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Mensagem.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Mensagem, "Mensagem é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Commits a checkbox edit still in progress, so the row ticked last is counted in the
            ' loop below.
            dgv_Usuario.EndEdit()

            Dim DtCommandBuilder As New OleDbCommandBuilder(Dt_Adapter_Usuarios)
            Ds_Usuarios.Tables(0).GetChanges()

            If MsgBox("Confirma Gerar Mensagem?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Dim CmdLocal As New ADODB.Recordset
                Dim Sql As String = ""

                Try
                    With CmdLocal
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' CD_ID = -1 opens the table with no rows, so the recordset serves only as
                        ' an insert target for AddNew.
                        Sql = "SELECT * FROM DBO.TBL_MENSAGEM_MOBILE WHERE CD_ID = -1"
                        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                        Sql = String.Empty

                        ' Each ticked row is saved with its own Update. If a later Update fails,
                        ' the rows already saved stay in the table.
                        For i = 0 To dgv_Usuario.RowCount - 1 Step 1
                            ' The DBNull test comes first, and AndAlso skips the comparison on a
                            ' null cell.
                            If Not IsDBNull(dgv_Usuario.Rows(i).Cells("X_GERAR").Value) AndAlso dgv_Usuario.Rows(i).Cells("X_GERAR").Value = 1 Then
                                .AddNew()
                                ' CD_USUARIO and CD_USUARIOAT both receive Codigo_Usuario; only
                                ' CD_CODUSUARIO varies per row.
                                .Fields("CD_USUARIO").Value = Codigo_Usuario
                                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                ' The date is written as the text in the box; Format_Data in
                                ' txt_DtEmissao_Validating is what shapes that text.
                                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                                .Fields("DS_MENSAGEM").Value = txt_Mensagem.Text
                                .Fields("CD_CODUSUARIO").Value = dgv_Usuario.Rows(i).Cells("CD_CODUSUARIO").Value
                                .Update()
                            End If
                        Next

                    End With

                Catch
                    ' Close refuses a recordset whose failed Update left its new row pending.
                    If CmdLocal.State = ObjectStateEnum.adStateOpen AndAlso Not CmdLocal.BOF AndAlso Not CmdLocal.EOF Then CmdLocal.CancelUpdate()
                    ' Rethrows so the outer Catch reports the error through Trata_Erros after the
                    ' Finally below has closed the recordset.
                    Throw
                Finally
                    If CmdLocal.State = ObjectStateEnum.adStateOpen Then
                        CmdLocal.Close()
                    End If
                    CmdLocal = Nothing
                End Try
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the search key to the form, so the button and the keyboard share the path in
    ''' frm_Mensagem_Mobile_KeyDown.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the exit key so closing goes through frm_Mensagem_Mobile_KeyDown as well.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            Type_Cast(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' Replaces each typed character with the one Numeros returns for its code.
        e.KeyChar = Microsoft.VisualBasic.ChrW(Numeros(Microsoft.VisualBasic.AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date only flags the error and does not cancel, so focus can still leave the box.
    ''' Non-empty text goes to Format_Data, and a False result cancels so focus stays in the box.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtEmissao.Text) <> "" Then
                    If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_Mensagem.GotFocus
        ComFocus(Me, txt_Mensagem, "Mensagem a Enviar.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_Mensagem.LostFocus
        SemFocus(Me, txt_Mensagem, 1)
    End Sub

    ''' <summary>
    ''' Reloads the selected tab's grid on every click, using the same caption match as the search
    ''' key.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        Select Case tab_Principal.SelectedTab.Text
            Case "Relação de Vendedores"
                Carrega_Grid()
            Case "Mensagem Cadastradas"
                Carrega_Grid_Mensagem()
            Case Else

        End Select
    End Sub
    Private Sub txt_Usuario_Compromisso_GotFocus(sender As Object, e As EventArgs) Handles txt_Usuario.GotFocus
        ComFocus(Me, txt_Usuario, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Usuario_Compromisso_LostFocus(sender As Object, e As EventArgs) Handles txt_Usuario.LostFocus
        SemFocus(Me, txt_Usuario, 1)
    End Sub

    Private Sub txt_Usuario_Compromisso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Usuario.KeyPress
        ' Same keystroke filtering as the date box, but through NumerosP.
        e.KeyChar = Microsoft.VisualBasic.ChrW(NumerosP(Microsoft.VisualBasic.AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Usuario_Compromisso_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Usuario.KeyDown
        Try
            ' The field-search key opens the same user lookup as btn_Usuario.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Usuario_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a single numeric code and shows its login in lbl_Usuario. Text equal to
    ''' txt_DescCampo is skipped.
    ''' </summary>
    Private Sub txt_Usuario_Compromisso_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Usuario.Validating
        Try
            If txt_Usuario.Text = txt_DescCampo Then Exit Sub

            ' A list such as "5;12" is not numeric, so it clears the label and error without a
            ' lookup, while Carrega_Grid_Mensagem still uses each code.
            If IsNumeric(txt_Usuario.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuário."
                Application.DoEvents()

                Dim CmdLocal As New ADODB.Recordset
                Dim Sql As String

                With CmdLocal
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_CODUSUARIO, DS_LOGIN FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & txt_Usuario.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, CmdLocal, Sql)

                    Sql = String.Empty

                    ' An unknown code flags the box and cancels, which keeps focus here until the
                    ' code is corrected.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                        ' An empty message clears the error set earlier for this box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                CmdLocal = Nothing

            Else
                lbl_Usuario.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Usuario_Click(sender As Object, e As EventArgs) Handles btn_Usuario.Click
        Try
            ' Sets the shared frm_Nome to this form's name plus "_Usuarios" before the lookup form
            ' opens.
            frm_Nome = Me.Name & "_Usuarios"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Usuarios", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the message grid directly, without going through the key handler.
    ''' </summary>
    Private Sub btn_Pesquisar_Mensagem_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar_Mensagem.Click
        Carrega_Grid_Mensagem()
    End Sub
End Class
