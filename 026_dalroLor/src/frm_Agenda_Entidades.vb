''' <summary>
''' Searches appointment records for one entity or for all entities, optionally limited to a date
''' range, and shows them in a grid with a navigator. Opening the agenda or double-clicking a row
''' opens the appointment form, and a separate button opens a new appointment form. Load prepares
''' permissions, images and column settings. When Shown finds the shared frm_Nome equal to
''' "frm_Clientes", it copies the client's code and label from that form and searches at once. The
''' search button and exit button send their configured keys, so both searches and closing run
''' through the single KeyDown handler. Every search refills the same Ds_Agenda and rebinds it
''' through Bs_Agenda, and the shared frm_Nome value passes context to the other forms opened from
''' here.
''' </summary>
Public Class frm_Agenda_Entidades


    ''' <summary>
    ''' Recordset filled by Get_Permissao_Usuario when the form loads; nothing else here reads it
    ''' directly.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' One DataSet reused by every search; Carrega_Agenda clears it before each fill so results
    ''' never pile up across searches.
    ''' </summary>
    Private Ds_Agenda As New DataSet
    ''' <summary>
    ''' Shared by nav_Bar and dgv_Pesquisa, so moving through records in either one moves the other
    ''' to the same row.
    ''' </summary>
    Private Bs_Agenda As New BindingSource


#Region "Carrega Imagens da Barra de Menus"

    ''' <summary>
    ''' Icons are picked by position from the main form's shared image list, and nav_Bar gets that
    ''' same list. An index outside the list raises an exception, which the catch block passes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Agenda.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Novo_Compromisso.Image = frm_Principal.img_Menus.Images.Item(0)


        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carrega Grid Pesquisa"

    ''' <summary>
    ''' Builds a WHERE clause from the entity and date boxes, fills Ds_Agenda from
    ''' SEL_AGENDA_COMPROMISSOS, then rebinds the navigator and grid to the new table.
    ''' </summary>
    Private Sub Carrega_Agenda()

        Dim Cd_Where As String

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            ' A condition every stored appointment meets, so each optional filter below can be
            ' added with a leading " AND". For entity code 15 the clause becomes "(CD_COMPROMISSO
            ' > 0) AND (CD_ENTIDADE =15)".
            Cd_Where = "(CD_COMPROMISSO > 0)"

            ' An empty or non-numeric entity box adds no entity filter, so the search returns
            ' appointments of all entities.
            If IsNumeric(txt_Entidade.Text) = True Then
                Cd_Where = Cd_Where & " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"
            End If

            ' The range filter is switched on only when both dates are valid. The start-date
            ' validation copies its value into the final date, so a filled start date always brings
            ' a final date with it.
            If IsDate(txt_DtFinal.Text) = True AndAlso IsDate(txt_DtInicial.Text) = True Then
                ' Both dates are rewritten as year-month-day text and converted on the server, so
                ' the query does not depend on the workstation's day/month display order.
                Cd_Where = Cd_Where & " AND (DT_COMPROMISSO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            'Define Objetos


            Dim TbPesquisa As New ADODB.Recordset
            Dim _sql As String

            'Inicia Carregamento
            Loading_Inicia(False)


            ' Without this Clear, the new fill would add its rows to those of the previous search.
            Ds_Agenda.Clear()
            ' The table name passed here must match the name used for DataMember below, or the
            ' binding cannot find the table.
            Set_Data_Pesquisa("SELECT * FROM DBO.SEL_AGENDA_COMPROMISSOS WHERE (" & Cd_Where & ")", Ds_Agenda, "SEL_AGENDA_COMPROMISSOS", 0)

            ' The binding is reassigned after every search, so the grid and navigator always show
            ' the table that was just filled.
            Bs_Agenda.DataSource = Ds_Agenda
            Bs_Agenda.DataMember = Ds_Agenda.Tables("SEL_AGENDA_COMPROMISSOS").TableName
            nav_Bar.BindingSource = Bs_Agenda
            dgv_Pesquisa.DataSource = Bs_Agenda

            'Encerra Carregamento
            Loading_Fim(False)
            _sql = ""

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

#Region " Alinha Grids "

    ''' <summary>
    ''' With automatic generation off, the grid shows only its designer columns, not every column of
    ''' the view. Load runs this before any search binds data.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The search key runs only when the selected tab's caption matches this exact text, so
    ''' renaming the tab stops searches silently. Each shortcut is ignored while Shift is held.
    ''' </summary>
    Private Sub frm_Agenda_Entidades_Financeiros_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Dim Aba As String
        Try

            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                Aba = tab_Principal.SelectedTab.Text

                If Aba = "Agenda de Compromissos do Cliente" Then
                    Carrega_Agenda()
                End If

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "", "")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form goes to Enter_Tab.
    ''' </summary>
    Private Sub frm_Agenda_Entidades_Financeiros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress

        Try
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: Alinha_Header runs here, before Shown can start the first search, so the grid
    ''' never binds with generated columns.
    ''' </summary>
    Private Sub frm_Agenda_Entidades_Financeiros_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)

            'Inicia Configurações do Form
            Dicas_BarraMenu(Me, nav_Bar)

            Alinha_Header()

            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#Region "Eventos do Campo=>Entidade"

    ''' <summary>
    ''' The trailing number passed to ComFocus differs between this box and the date boxes.
    ''' </summary>
    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus

        Try
            ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus

        Try
            SemFocus(Me, txt_Entidade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress

        ' The code returned by NumerosP replaces the typed character, so NumerosP decides what
        ' reaches the entity box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try
            ' The field-search key opens the entity search exactly as the button beside the box
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the typed entity code exists and shows its name, city and state. An unknown code
    ''' keeps focus in the box.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Dim Rst_Pesquisa As ADODB.Recordset
        Dim _sql As String

        Try

            ' Text equal to the shared txt_DescCampo value skips validation entirely.
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                ' A client-side cursor is used so that RecordCount below gives the real number of
                ' rows and not -1.
                Rst_Pesquisa = New ADODB.Recordset

                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    _sql = "SELECT  dbo.TBL_ENTIDADES.CD_ENTIDADE, dbo.TBL_ENTIDADES.DS_ENTIDADE, " _
                           & "dbo.TBL_ENDERECO_CIDADES.DS_UF, dbo.TBL_ENDERECO_CIDADES.DS_CIDADE " _
                           & "FROM dbo.TBL_ENTIDADES INNER JOIN " _
                           & "dbo.TBL_ENDERECO_CIDADES ON dbo.TBL_ENTIDADES.CD_CIDADE = dbo.TBL_ENDERECO_CIDADES.CD_CIDADE " _
                           & "WHERE dbo.TBL_ENTIDADES.CD_ENTIDADE = " & txt_Entidade.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, _sql)
                    _sql = ""

                    ' Cancelling leaves the error icon visible and keeps the focus here until the
                    ' code is changed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label reads as "name - city/UF", the same layout Shown builds from
                        ' the client form.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value & " - " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst_Pesquisa = Nothing
                End With
            Else
                ' Non-numeric or empty text passes validation with the label cleared, and the next
                ' search then covers all entities.
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores this form's name in both shared variables before showing the entity search form
    ''' centred.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click

        Try
            frm_Chamou = Me.Name
            frm_Nome = Me.Name

            frm_PesqEntidades.Text = "Pesquisa Entidades"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Agenda_Entidades", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Configuration is applied again here, although Load also applies it. The client case fills
    ''' the box and label directly without running Validating, then searches immediately.
    ''' </summary>
    Private Sub frm_Agenda_Entidades_Financeiros_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim _Nome As String

        Try

            Carrega_Configuracoes_Formulario(Me)

            _Nome = frm_Nome

            If _Nome = "frm_Clientes" Then
                txt_Entidade.Text = frm_Clientes.lbl_Cod.Text
                lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text & " - " & frm_Clientes.lbl_Cidade.Text
                Carrega_Agenda()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Eventos Barra de Menus"

    ''' <summary>
    ''' Does nothing unless the agenda tab is selected and the grid has at least one row.
    ''' "CHAMOU_CADASTRO" replaces whatever frm_Nome held, including "frm_Clientes" from Shown.
    ''' </summary>
    Private Sub btn_Agenda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Agenda.Click
        Dim Tab As String
        Try

            Tab = tab_Principal.SelectedTab.Text

            If Tab = "Agenda de Compromissos do Cliente" Then
                If dgv_Pesquisa.RowCount <= 0 Then
                    Exit Sub
                End If

                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Agenda_Compromissos, 0)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sending the configured search key sends the click through KeyDown, so the tab check and
    ''' Carrega_Agenda live in one place.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closing follows the same route, through the exit key handled in KeyDown.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the form's fields is handed entirely to Type_Cast.
    ''' </summary>
    Private Sub btn_Limpar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Limpar.Click
        Try
            Type_Cast(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same effect as btn_Agenda_Click, but without the tab check, since the grid itself was
    ''' clicked.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick

        Try

            If dgv_Pesquisa.RowCount > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Agenda_Compromissos, 0)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campo=> Data Inicial"

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus

        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)

    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Date boxes filter keys with Numeros, while the entity box uses NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Cancels when Format_Data rejects the text. A valid start date overwrites any final date
    ''' already typed, and clearing the start date clears the final date, so both dates are set or
    ''' cleared together.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            If Trim(txt_DtInicial.Text) <> "" Then
                If Not (Format_Data(txt_DtInicial, txt_DtInicial.Text)) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                txt_DtFinal.Text = ""
            End If

            ' Both error icons are cleared because the final date has just been replaced and any
            ' earlier range error no longer applies.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campo=> Data Final"

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus

        ComFocus(Me, txt_DtFinal, "Data Final.", 0)

    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A final date earlier than the initial one shows an error but does not cancel, so focus can
    ''' leave. A search then builds a BETWEEN with its bounds reversed, which matches no rows.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try

            If Trim(txt_DtFinal.Text) <> "" Then
                If Not (Format_Data(txt_DtFinal, txt_DtFinal.Text)) Then

                    e.Cancel = True
                    Exit Sub
                End If

                If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty final date takes the initial date, giving a one-day range when the
                ' initial date is set.
                If Not (IsDate(txt_DtFinal.Text)) Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Opens the appointment item form without setting frm_Nome, unlike the grid and agenda paths.
    ''' </summary>
    Private Sub btn_Novo_Compromisso_Click(sender As Object, e As EventArgs) Handles btn_Novo_Compromisso.Click

        Centra_Detalhamento(frm_Agenda_Compromissos_Itens, 0)

    End Sub
End Class
