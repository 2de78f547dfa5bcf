' This form connects to an external web order database and finds which company code that database
' uses for the company typed on screen. Conectar_PedidoWeb reopens the shared CnBanco_PedidosWeb
' connection and looks up the local server name for the company. It maps that name to a web server
' name, queries the web database with it, and stores the result in Cod_Empresa_Pedido_Web. Load
' fills the company, branch and date fields from shared values. The key handlers and the exit
' button both close the form through the Cd_Sair key.
Imports System.Windows.Forms
Imports ADODB
Partial Public Class frm_Integracao_Pedido_Web
    Inherits System.Windows.Forms.Form

    'Rotina de conexão com o banco de dados do sistema Web(Externo)
    Private Sub Conectar_PedidoWeb()
        Dim TbRetaguarda As ADODB.Recordset = Nothing
        Try
            ''Rotina de conexão com o banco do sistema WEB
            Dim strConexao_Ass, strSQL As String

            strConexao_Ass = ""

            Dim _crpt As New Cryptografia

            strConexao_Ass = Tabelas_Auxiliares.Chaves(365112)

            ' Any earlier session is closed first, because ADO cannot change the connection string
            ' or reopen a connection that is still open (State 1).
            If CnBanco_PedidosWeb.State = 1 Then CnBanco_PedidosWeb.Close()
            CnBanco_PedidosWeb.ConnectionTimeout = 120
            CnBanco_PedidosWeb.CommandTimeout = 120
            ' A client-side cursor is used so the RecordCount check later gets a real count
            ' instead of an unknown value.
            CnBanco_PedidosWeb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            CnBanco_PedidosWeb.ConnectionString = strConexao_Ass
            CnBanco_PedidosWeb.Open()

            ' The connection string is only needed to open the connection, so the local copy is
            ' cleared right after.
            strConexao_Ass = String.Empty
            st_Status.Text = Tabelas_Auxiliares.Chaves(365408)
            ' Each DoEvents after a status text lets the label repaint while the blocking database
            ' calls run on the UI thread.
            Application.DoEvents()

            Dim Arquivo_Sistema_Original As String = String.Empty

            TbRetaguarda = New ADODB.Recordset
            TbRetaguarda.ActiveConnection = CnBanco_PedidosWeb
            TbRetaguarda.CursorLocation = CursorLocationEnum.adUseClient


            st_Status.Text = Tabelas_Auxiliares.Chaves(365493)
            Application.DoEvents()

            Dim Codigo_Empresa_Informada As String = txt_Empresa.Text.Trim()
            Dim Codigo_Empresa_Numerico As Long
            Dim Nome_Servidor_Sistema_Normal As String = String.Empty
            ' NumberStyles.None accepts digits only. "12" parses, but " 12", "-12" or "1.2" fail.
            ' On failure Nome_Servidor_Sistema_Normal stays empty, and the lookup on the next step
            ' then runs with nothing appended to its condition.
            If Long.TryParse(Codigo_Empresa_Informada, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, Codigo_Empresa_Numerico) Then
                Nome_Servidor_Sistema_Normal = Funcoes.Busca_Campo_Tabela(Me.Name, Tabelas_Auxiliares.Chaves(45028), Tabelas_Auxiliares.Chaves(3523), Tabelas_Auxiliares.Chaves(3548) & Codigo_Empresa_Informada, "")
            End If
            st_Status.Text = Tabelas_Auxiliares.Chaves(365568)
            Application.DoEvents()

            Dim Nome_Servidor_Sistema_Web As String = Funcoes.Busca_Campo_Tabela(Me.Name, Tabelas_Auxiliares.Chaves(6224), Tabelas_Auxiliares.Chaves(45051), Tabelas_Auxiliares.Chaves(45078) & Nome_Servidor_Sistema_Normal, "")
            st_Status.Text = Tabelas_Auxiliares.Chaves(365631) & Nome_Servidor_Sistema_Web
            Application.DoEvents()

            ' Three lookup strings are removed from the server name. Each Replace starts at
            ' position 1, removes every occurrence (count -1) and compares case-sensitively
            ' (Binary).
            Nome_Servidor_Sistema_Web = Replace(Replace(Replace(Nome_Servidor_Sistema_Web, Tabelas_Auxiliares.Chaves(5288), "", 1, -1, CompareMethod.Binary), Tabelas_Auxiliares.Chaves(5961), "", 1, -1, CompareMethod.Binary), Tabelas_Auxiliares.Chaves(5964), "", 1, -1, CompareMethod.Binary)
            With TbRetaguarda

                If .State = 1 Then .Close()

                st_Status.Text = Tabelas_Auxiliares.Chaves(365718)
                Application.DoEvents()

                ' Single quotes are doubled so the name stays inside the SQL string literal. For
                ' example, a'b becomes a''b.
                strSQL = Tabelas_Auxiliares.Chaves(365781) & Replace(Nome_Servidor_Sistema_Web, "'", "''") & Tabelas_Auxiliares.Chaves(157910)
                .Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                strSQL = String.Empty
                ' If no row matches, the company code is set to 0, so callers can test for zero
                ' instead of finding a stale value.
                If .RecordCount > 0 Then
                    st_Status.Text = Tabelas_Auxiliares.Chaves(365896)
                    Application.DoEvents()
                    Cod_Empresa_Pedido_Web = .Fields(Tabelas_Auxiliares.Chaves(14455)).Value
                Else
                    Cod_Empresa_Pedido_Web = 0
                End If

            End With
            ''Fim da conexão com o banco de dados do web
        Catch ex As Exception
            Trata_Erros(ex.Message & Tabelas_Auxiliares.Chaves(3444) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            ' The recordset is closed here whether or not an error occurred. The connection itself
            ' is left open for the rest of the form.
            Fechar_Recordset(TbRetaguarda)
        End Try
    End Sub

    Private Sub frm_Integracao_Pedido_Web_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Pressing the configured exit key closes the form.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & Tabelas_Auxiliares.Chaves(3444) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Integracao_Pedido_Web_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab together with the form.
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & Tabelas_Auxiliares.Chaves(3444) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Integracao_Pedido_Web_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Carrega_Imagens()

            Dim _EventArgs As New System.EventArgs
            Carrega_Configuracoes_Formulario(Me)

            txt_Empresa.Text = Codigo_Empresa

            ' The company name is looked up only when the code is numeric, so a blank or invalid
            ' code leaves the label as it is. The branch label below is looked up unconditionally.
            If IsNumeric(txt_Empresa.Text) = True Then lbl_Empresa.Text = Funcoes.Busca_Campo_Tabela(Me.Name, Tabelas_Auxiliares.Chaves(3502), Tabelas_Auxiliares.Chaves(3523), Tabelas_Auxiliares.Chaves(3548) & txt_Empresa.Text, "")
            st_Status.Text = Tabelas_Auxiliares.Chaves(207221)

            txt_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Funcoes.Busca_Campo_Tabela(Me.Name, Tabelas_Auxiliares.Chaves(3575), Tabelas_Auxiliares.Chaves(3594), Tabelas_Auxiliares.Chaves(365957) & Codigo_Filial, "")

            txt_DescCampo = ""

            ' Both date boxes start with the same server value, so the default range covers a
            ' single day.
            txt_DtInicial.Text = Funcoes.Busca_DataHora_Servidor(1)
            txt_DtFinal.Text = Funcoes.Busca_DataHora_Servidor(1)

        Catch ex As Exception
            Trata_Erros(ex.Message & Tabelas_Auxiliares.Chaves(3444) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = img_Menus

            ' The icons depend on fixed positions in img_Menus (7, 20 and 9). Reordering that list
            ' changes or breaks the button images.
            btn_Ajuda.Image = img_Menus.Images(7)
            btn_Executar.Image = img_Menus.Images(20)
            btn_Sair.Image = img_Menus.Images(9)
        Catch ex As Exception
            Trata_Erros(ex.Message & Tabelas_Auxiliares.Chaves(3444) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub TreeView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView.DoubleClick
        If TreeView.SelectedNode Is Nothing Then Exit Sub
        ' Only nodes whose first 16 characters match the lookup prefix are opened. The text after
        ' that prefix is taken as the path and launched with Process.Start.
        If Mid(TreeView.SelectedNode.Text, 1, 16) = Tabelas_Auxiliares.Chaves(13405) Then
            Dim Arquivo() As String = Split(TreeView.SelectedNode.Text, Tabelas_Auxiliares.Chaves(13405))
            Dim Caminho As String = Arquivo(1)
            Process.Start(Caminho)
        Else
            Exit Sub
        End If
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' The button sends the Cd_Sair key as keystrokes, so it leaves through the same key
            ' path as the keyboard.
            SendKeys.Send(Tabelas_Auxiliares.Chaves(7431) & Busca_Descricao_Tecla(Cd_Sair) & Tabelas_Auxiliares.Chaves(7434))
        Catch ex As Exception
            Trata_Erros(ex.Message & Tabelas_Auxiliares.Chaves(3444) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ' Entering and leaving the start date box is handed to the ComFocus and SemFocus helpers.
        ComFocus(Me.txt_DtInicial, Tabelas_Auxiliares.Chaves(7437), 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me.txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Each typed character code goes through Numeros, and the returned code replaces the key,
        ' so what the date box accepts is decided entirely by Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
