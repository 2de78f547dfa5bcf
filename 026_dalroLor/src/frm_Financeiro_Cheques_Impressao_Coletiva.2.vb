' Sets up a form for printing cheques in a batch. It assigns toolbar icons from the main form's
' shared image list, reads the logged-in user's permissions for this form, and loads that user's
' pending cheques into a grid with their total. Carrega_Grid reads rows tagged with Codigo_Usuario
' from a temporary table, using the connection string of CnBanco. It binds them through Bs_Titulos
' to both the navigator and the grid. Each method shows progress in the main form's status bar and
' passes any exception, with the method name, to Trata_Erros.
Imports ADODB
Imports System.Data.OleDb
Partial Public Class frm_Financeiro_Cheques_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

#Region "Variáveis Globais"

#End Region


#Region "Procedimentos do Sistema"

    ''' <summary>
    ''' Carrega as imagens dos botões de acesso rápido
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Carrega_Imagens()
        Try
            ' The navigator takes the whole shared list, so its own buttons can use the same
            ' icons.
            nav_Bar.ImageList = frm_Principal.img_Menus
            '---------------------------------------------------------------------------
            'Toolbards do Formulário
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            ' If an index is out of range, the exception skips the remaining assignments, so the
            ' buttons after it get no image.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Carrega as Permissões do Usuário Logado
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            'Carrega as permissões do Usuário Logado
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the blocking query runs.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            ' Only the current row is read. With no row for this form and user, reading its fields
            ' fails and the error goes to Trata_Erros.
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' The title gets the read-only suffix only when insert, delete and change are all
            ' denied.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then Text = Text & " - SOMENTE LEITURA"

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Efetua a carga do Grid de Cheques a Imprimir.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos."
            System.Windows.Forms.Application.DoEvents()

            Dim Sql As String = ""
            Dim strWhere As String = ""

            Loading_Inicia(False)

            ' Clearing first keeps repeated loads from appending duplicate rows to the same table.
            Ds_Titulos.Clear()

            ' The temporary table holds rows for several users, so only the logged-in user's rows
            ' are loaded.
            strWhere = "(CD_USUARIO = " & Codigo_Usuario & ")"


            Sql = "SELECT * FROM DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA" &
                " WHERE (" & strWhere & ")"

            Dt_Adapter = New OleDbDataAdapter(Sql, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Titulos, "DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA")
            Bs_Titulos.DataSource = Ds_Titulos
            ' The table name given to Fill is reused as DataMember, so the binding source exposes
            ' that table to the navigator and the grid.
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA").TableName

            nav_Bar.BindingSource = Bs_Titulos
            dgv_Titulos.DataSource = Bs_Titulos
            Loading_Fim(False)

            'Totaliza valores e quantidades
            If dgv_Titulos.RowCount > 0 Then
                ' For example, cheques of 100.00 and 250.50 give 350.5, with no currency format.
                ' When no rows load, the label shows 0. If every VL_CHEQUE is
                ' null, Compute returns DBNull and CDbl throws.
                lbl_VlPesquisado.Text = CDbl(Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA").Compute("Sum(VL_CHEQUE)", ""))
            Else
                lbl_VlPesquisado.Text = CDbl(0)
            End If

            Sql = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Resets the status bar so it doesn't stay on the waiting message after a failure.
            frm_Principal.st_Status.Text = "Pronto."
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
