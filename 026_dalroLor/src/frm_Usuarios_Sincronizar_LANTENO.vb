' Lists active users that have a non-blank email and pushes the ticked ones to the LANTENO
' integration, making one validation call per user. Carrega_Grid fills DsUsuariosLANTENO, which
' reaches both the grid and the navigation bar through one BindingSource, so the X_ATUALIZAR tick
' column edited in the grid is what the integrate button reads back row by row. The integrate
' button first loads the current company's data into IntegracaoLanteno and asks it to validate the
' company licence. Only a positive numeric licence lets it go on to the users. The search and exit
' buttons send simulated key presses instead of acting directly, and the search key is caught by
' KeyDown.
Imports System.Data.OleDb
Imports nMivorio.LANTENO

Public Class frm_Usuarios_Sincronizar_LANTENO

    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds the TBL_USUARIOS table filled by Carrega_Grid; it lives as long as the form and is
    ''' cleared before each refill.
    ''' </summary>
    Private DsUsuariosLANTENO As New DataSet
    ''' <summary>
    ''' One binding source shared by the grid and the navigation bar, so both follow the same
    ''' current row; it carries the user list.
    ''' </summary>
    Private Bs_Notas_Tecnicas As New BindingSource
    Private Dt_Adapter_Notas_Tecnicas As OleDbDataAdapter

    ''' <summary>
    ''' Button images are taken by fixed index from the main form's shared image list; an index
    ''' outside the list raises an error routed to Trata_Erros, and the buttons after it get no
    ''' image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_IntegrarComLANTENO.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'Início da alinhação dos Cabeçalhos dos Grids
    ''' <summary>
    ''' Cabeçalhos dos Grids
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            ' Columns are looked up by the names the query in Carrega_Grid returns; a missing
            ' column yields Nothing, and the resulting error stops the remaining alignments.
            dgv_Usuarios.Columns("X_ATUALIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Usuarios.Columns("CD_CODUSUARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Usuarios.Columns("DS_USUARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Usuarios.Columns("DS_LOGIN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Usuarios.Columns("DS_EMAIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            '
            dgv_Usuarios.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Public Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas Técnicas."
            Application.DoEvents()

            'Abre o Loading HOurGlass
            Loading_Inicia(False)

            ' Removes the rows from every table in the set, so a repeated search replaces the list
            ' instead of appending to it.
            DsUsuariosLANTENO.Clear()

            ' Every row starts with X_ATUALIZAR = 1, so all listed users are ticked by default.
            ' Only active users with a code above zero and an email that is neither null nor only
            ' spaces are listed; the email is later sent as the LANTENO login.
            Set_Data_Pesquisa("SELECT 1 AS X_ATUALIZAR, " & " CD_CODUSUARIO, DS_USUARIO, DS_LOGIN, DS_EMAIL FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO > 0" & " AND X_ATIVO = 1 AND (DS_EMAIL IS NOT NULL AND RTRIM(DS_EMAIL) <> '')", DsUsuariosLANTENO, "TBL_USUARIOS", 0)
            Bs_Notas_Tecnicas.DataSource = DsUsuariosLANTENO
            Bs_Notas_Tecnicas.DataMember = DsUsuariosLANTENO.Tables("TBL_USUARIOS").TableName

            ' The navigation bar and the grid bind to the same source, so moving in one moves the
            ' other.
            nav_Bar.BindingSource = Bs_Notas_Tecnicas

            dgv_Usuarios.DataSource = Bs_Notas_Tecnicas

            'Fecha o Loading HOurGlass
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Sincronizar_LANTENO_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' The search key pressed without Shift reloads the list; btn_Pesquisar reaches this
            ' same path by sending that key.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Carrega_Grid()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Sincronizar_LANTENO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        '-- Evento executado ao pressionar qualquer tecla no formulário.
        Try
            '-- Comparar pelo código ASCII da tecla pressionada.
            Select Case Asc(e.KeyChar)
                Case 13  '-- Enter
                    '-- Evita emitir o bip de tecla inválida.
                    e.Handled = True
                Case 27  '-- Esc
                    '-- Fecha o formulário.
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Sincronizar_LANTENO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            '-- Exibe as dicas na barra de menu.
            Dicas_BarraMenu(Me, nav_Bar)

            '-- Chama a procedure passando o Formulário e o nome do Menu como parâmetro
            Alinha_Header()

            ' Headers are aligned and column auto-generation is switched off before Carrega_Grid
            ' binds the data at the end of this handler.
            Carrega_Imagens()

            'Verifica as Configurações de Layout do Formulário
            Carrega_Configuracoes_Formulario(Me)

            'Chama o Evento Carrega_Grid
            Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Sincronizar_LANTENO_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            '-- Libera todas as variáveis do Hashtable.
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Dispose runs in Finally, so the form is released even when Libera_Form raises an
            ' error.
            Dispose()
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Simulates the configured search key instead of calling Carrega_Grid directly, so the
            ' button and the keyboard share the KeyDown path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the key configured for leaving instead of closing directly; the form's key
            ' handling decides what that key does.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_IntegrarComLANTENO_Click(sender As Object, e As EventArgs) Handles btn_IntegrarComLANTENO.Click
        ' Declared outside Try so the Finally block can close it whether the integration succeeds
        ' or fails.
        Dim Rs_PesquisaEmpresa As New ADODB.Recordset
        Try

            Loading_Inicia(False)
            Dim Ds_PesquisaEmpresa As String = String.Empty
            Dim Ds_Licenca As String = String.Empty

            With Rs_PesquisaEmpresa
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the ADO client-side cursor, which lets RecordCount report the real number
                ' of rows instead of -1.
                .CursorLocation = 3

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' The CNPJ and CEP are cleaned by database functions before being sent, and the
                ' company is chosen by the current Codigo_Empresa.
                Ds_PesquisaEmpresa = "SELECT DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) AS NR_CPFCNPJ, DS_EMPRESA," _
                & " DS_CIDADE, DS_UF, DS_BAIRRO, DS_ENDERECO, NR_NUMERO, DBO.NUMEROS_STRING(NR_CEP) AS NR_CEP, DS_COMPLEMENTO" _
                & " FROM DBO.SEL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs_PesquisaEmpresa, Ds_PesquisaEmpresa)
                Ds_PesquisaEmpresa = String.Empty
                ' With no row for Codigo_Empresa, IntegracaoLanteno keeps whatever values it already
                ' held, and the licence check still runs.
                If .RecordCount > 0 Then
                    IntegracaoLanteno.Inscricaofederal = .Fields("NR_CPFCNPJ").Value
                    IntegracaoLanteno.Nomeempresa = .Fields("DS_EMPRESA").Value
                    IntegracaoLanteno.Revenda = 1
                    IntegracaoLanteno.Tipoinscricao = "J"
                    IntegracaoLanteno.Cidade = .Fields("DS_CIDADE").Value
                    IntegracaoLanteno.Uf = .Fields("DS_UF").Value
                    IntegracaoLanteno.Bairro = .Fields("DS_BAIRRO").Value
                    IntegracaoLanteno.Logradouro = .Fields("DS_ENDERECO").Value
                    IntegracaoLanteno.Numero = .Fields("NR_NUMERO").Value
                    IntegracaoLanteno.Cep = .Fields("NR_CEP").Value
                    IntegracaoLanteno.Complemento = .Fields("DS_COMPLEMENTO").Value
                    IntegracaoLanteno.Status = "ATIVA"
                    IntegracaoLanteno.CodigoprodutoMivorio = 5000
                End If
            End With

            Ds_Licenca = IntegracaoLanteno.ValidarLicencaEmpresa
            ' AndAlso runs the numeric comparison only on numeric text, so a text reply goes to
            ' the error message instead of raising a conversion error. A reply of "0" also fails,
            ' while "17" proceeds and is reused as the licence for every user.
            If IsNumeric(Ds_Licenca) AndAlso Ds_Licenca > 0 Then
                ' Commits a tick the user is still editing, so the loop below reads its final
                ' value.
                dgv_Usuarios.EndEdit()

                Dim ds As DataSet, cds As DataTable

                '-- Obtém apenas as mudanças realizadas no DataSet.
                ds = DsUsuariosLANTENO
                cds = ds.Tables(0).GetChanges

                Dim Ds_Usuario As String = String.Empty, Ds_RetornoUsuario As String = String.Empty

                For Nr_Contador As Integer = 0 To dgv_Usuarios.RowCount - 1

                    ' Rows whose tick cell holds DBNull are skipped, and only cells equal to 1 are
                    ' sent, so unticked rows (0) are left out.
                    If Not IsDBNull(dgv_Usuarios.Rows(Nr_Contador).Cells("X_ATUALIZAR").Value) Then
                        If dgv_Usuarios.Rows(Nr_Contador).Cells("X_ATUALIZAR").Value = 1 Then
                            ' The grid's login becomes the user name, and the email becomes the
                            ' LANTENO login.
                            IntegracaoLanteno.Nomeusuario = dgv_Usuarios.Rows(Nr_Contador).Cells("DS_LOGIN").Value
                            IntegracaoLanteno.Login = dgv_Usuarios.Rows(Nr_Contador).Cells("DS_EMAIL").Value
                            ' One validation call per ticked row; the returned text is shown
                            ' unchanged in the summary.
                            Ds_RetornoUsuario = IntegracaoLanteno.ValidarUsuario(Ds_Licenca)
                            ' Each user adds a line such as "name - result" to the summary shown
                            ' after the loop.
                            If Trim(Ds_Usuario) = "" Then
                                Ds_Usuario = IntegracaoLanteno.Nomeusuario & " - " & Ds_RetornoUsuario & vbNewLine
                            Else
                                Ds_Usuario = Ds_Usuario & IntegracaoLanteno.Nomeusuario & " - " & Ds_RetornoUsuario & vbNewLine
                            End If
                        End If
                    End If
                Next

                ' The loading indicator is closed in each branch and in the Catch, always before a
                ' message box appears.
                Loading_Fim(False)

                MsgBox("ATENÇÃO! " & vbNewLine & vbNewLine & vbNewLine & "Processo concluído: " & vbNewLine & Ds_Usuario, MsgBoxStyle.Information, My.Application.Info.Title)

            Else
                Loading_Fim(False)
                MsgBox("Ocorreu um erro no vinculo da Empresa com a Central de Clientes Mivorio." & vbNewLine & "Favor contatar a equipe de suporte.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(Rs_PesquisaEmpresa)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Dim ds As DataSet, cds As DataTable
        ' Ends any open cell edit first, so that edit cannot overwrite the value set below.
        dgv_Usuarios.EndEdit()

        '-- Obtém apenas as mudanças realizadas no DataSet.
        ds = DsUsuariosLANTENO
        cds = ds.Tables(0).GetChanges

        For Nr_Contador As Integer = 0 To dgv_Usuarios.RowCount - 1
            ' Writes through the grid cell into the bound row, ticking every row.
            dgv_Usuarios.Rows(Nr_Contador).Cells("X_ATUALIZAR").Value = 1
        Next

    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Dim ds As DataSet, cds As DataTable
        dgv_Usuarios.EndEdit()

        '-- Obtém apenas as mudanças realizadas no DataSet.
        ds = DsUsuariosLANTENO
        cds = ds.Tables(0).GetChanges

        For Nr_Contador As Integer = 0 To dgv_Usuarios.RowCount - 1
            ' Same as btn_Todos_Click but with 0, which the integrate loop treats as unticked.
            dgv_Usuarios.Rows(Nr_Contador).Cells("X_ATUALIZAR").Value = 0
        Next
    End Sub

End Class
