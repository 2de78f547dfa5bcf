' Lets the user keep ICMS rates for one material, with one row per company and branch in
' TBL_MATERIAIS_ICMS_EMPRESA_FILIAL, and lists the existing rows in a grid read from the
' SEL_MATERIAIS_ICMS_EMPRESA_FILIAL view. The material code and description are copied from
' frm_Materiais. Toolbar buttons send their function key through SendKeys, so every command goes
' through the form's KeyDown handler, which dispatches to Novo, Gravar, Alterar, Excluir and
' Cancelar. The recordset TbEntidades_Dependentes is shared: Localizar opens it on the chosen row,
' Gravar writes through it, and Novo(2) closes it. A numeric lbl_ID marks a row already stored,
' and a non-numeric one marks a new entry. Controla_Botoes switches between new (1), edit (3) and
' view (4) modes according to the permission flags in TbPermissoes.
#Region "Option"
Option Explicit On
#End Region

#Region "Imports"
Imports System.ComponentModel

Imports ADODB

Imports Mivorio.Empresarial.Bibliotecas
#End Region

Public Class frm_Materiais_ICMS_Empresa_Filial

#Region "Variaveis Globais"

    ''' <summary>
    ''' Holds the row being edited. Localizar opens it on a view row, Gravar updates it or adds to
    ''' it, Novo(2) closes it and FormClosed releases it. Its State (0 closed, 1 open) decides
    ''' whether Gravar must open it before writing.
    ''' </summary>
    Private TbEntidades_Dependentes As Recordset = New Recordset
    ''' <summary>
    ''' Gets the shared connection and a client cursor at load and is closed when the form closes.
    ''' </summary>
    Private TbEntidades As Recordset = New Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario at load. Controla_Botoes reads X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR from it, so it must be loaded before the first Controla_Botoes call.
    ''' </summary>
    Private TbPermissoes As Recordset = New Recordset

    ''' <summary>
    ''' Index of the grid row last opened by double click; it is moved back by one after a stored
    ''' row is deleted.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' The unit-value decimal count is set by Carrega_Configuracoes_Filial. It falls back to 2 when
    ''' the stored value is not numeric and stays 0 when no branch row is found.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario, Numero_Casas_Decimais_DT_NASCIMENTO As Integer

    ''' <summary>
    ''' Snapshots of the screen values for the change log. Mode 1 shrinks both to one element. Mode
    ''' 4 logs only when the previous snapshot has more than one element. Example: after Novo the
    ''' first Localizar only stores a snapshot; after an edit and save the next Localizar compares
    ''' the new snapshot against it.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

#End Region

#Region "Menu e Tool Bar"

#Region "Carrega Descricao Padrao"
    ''' <summary>
    ''' Copies the material code and description from the frm_Materiais default instance. It runs at
    ''' load, on Shown, after Localizar and at the end of every Controla_Botoes, so ed_Entidade
    ''' keeps showing the material open on that form.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            ' DoEvents lets the status text repaint before the work that follows.
            Application.DoEvents()

            ed_Entidade.Text = frm_Materiais.txt_Codigo.Text
            lbl_Entidade.Text = frm_Materiais.txt_Material.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Carrega Imagens"
    ''' <summary>
    ''' Each number is a position in the shared frm_Principal.img_Menus list. If an index is out of
    ''' range, the exception ends the method at that line and the remaining buttons get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Coloco as images no menu
            bar_Menu.ImageList = frm_Principal.img_Menus

            'Atribuo as images para cada item do menu
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Carrega Grid de Totais por ICMS"
    ''' <summary>
    ''' Rebinds the grid to the view rows of the current material. Each call builds a new DataSet
    ''' and BindingSource, so the grid always replaces its old contents. If ed_Entidade is not
    ''' numeric, CLng throws and the error goes to Trata_Erros before any query runs.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ConsultaSQL, Mensagem_Erro As String
            Dim CarrengaGrid As DataSet = New DataSet
            Dim bs_ItensEntrada As BindingSource = New BindingSource

            ConsultaSQL = "SELECT * FROM DBO.SEL_MATERIAIS_ICMS_EMPRESA_FILIAL " & _
                " WHERE (CD_MATERIAL = " & CLng(ed_Entidade.Text) & ")"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia()
            Call Set_Data_Pesquisa(ConsultaSQL, CarrengaGrid, "SEL_MATERIAIS_ICMS_EMPRESA_FILIAL")

            bs_ItensEntrada.DataSource = CarrengaGrid
            bs_ItensEntrada.DataMember = CarrengaGrid.Tables("SEL_MATERIAIS_ICMS_EMPRESA_FILIAL").TableName
            dgv_Detalhamento.DataSource = bs_ItensEntrada
            Call Loading_Fim()

            Mensagem_Erro = String.Empty

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#End Region

#Region "Validação dos Campos"

#Region "Campo EMPRESA"
    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' An empty code only gets an error icon and focus may still leave. Text equal to
            ' txt_DescCampo is treated as unchanged and skips the lookup. Only a numeric code with
            ' no matching company sets e.Cancel, which keeps focus in the field.
            If (txt_Empresa.Text = "") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Empresa.Text = txt_DescCampo Then
            Else
                If IsNumeric(txt_Empresa.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                    Application.DoEvents()

                    Dim TbEmpresa As Recordset = New Recordset
                    Dim SQL As String

                    With TbEmpresa
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    SQL = "SELECT DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & _
                        CLng(txt_Empresa.Text)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEmpresa, SQL)

                    SQL = String.Empty

                    ' RecordCount is reliable here because the recordset uses a client-side
                    ' cursor.
                    If TbEmpresa.RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Empresa.Text = CStr(TbEmpresa.Fields("DS_EMPRESA").Value)
                        ' An empty message clears the error icon for this field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The local recordset is closed on both the found and not-found paths before
                    ' it is released.
                    TbEmpresa.Close()
                    TbEmpresa = Nothing

                Else

                    lbl_Empresa.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome is set before the company search form opens, so the value is already in
            ' place when that form runs.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Materiais_ICMS_Empresa_Filial")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Campo FILIAL"
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' Follows the same rules as the company field. The lookup also filters on txt_Empresa,
            ' so a branch is accepted only within the typed company.
            If (txt_Filial.Text = "") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Filial.Text = txt_DescCampo Then
            Else
                If IsNumeric(txt_Filial.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()

                    Dim TbFilial As Recordset = New Recordset
                    Dim SQL As String

                    With TbFilial
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' If the company field is empty or not numeric, CLng throws here and the error
                    ' is reported without setting e.Cancel. The company should therefore be filled
                    ' before the branch.
                    SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & _
                        CLng(txt_Filial.Text) & " AND CD_EMPRESA = " & CLng(txt_Empresa.Text)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFilial, SQL)

                    SQL = String.Empty

                    If TbFilial.RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Keeps focus on the branch field while the code has no match for this
                        ' company.
                        e.Cancel = True

                    Else

                        lbl_Filial.Text = CStr(TbFilial.Fields("DS_FILIAL").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    TbFilial.Close()
                    TbFilial = Nothing

                Else

                    lbl_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Materiais_ICMS_Empresa_Filial")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                           "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#End Region

#Region "Form Base - ToolBar"

    Private Sub frm_Materiais_ICMS_Empresa_Filial_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            'Tbm fecho as tabelas
            If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            ' Only recordsets in State 1 (open) are closed, because ADO raises an error when Close
            ' is called on a closed recordset.
            TbEntidades_Dependentes = Nothing
            If TbEntidades.State = 1 Then TbEntidades.Close()
            TbEntidades = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_ICMS_Empresa_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Central dispatcher for the form's commands. The toolbar buttons reach it through
            ' SendKeys. Each command key acts only without Shift, so Shift plus the key is ignored
            ' here.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes this form's table and view names to Informacao_Tabelas.
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_ICMS_EMPRESA_FILIAL", "SEL_MATERIAIS_ICMS_EMPRESA_FILIAL")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_ICMS_Empresa_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key pressed on the form.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_ICMS_Empresa_Filial_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Permissions are read first because Novo, called at the end of load, reaches
            ' Controla_Botoes, which reads TbPermissoes fields.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            'Vou verificar as configuracoes de cada tela
            Call Carrega_Configuracoes_Formulario(Me)

            ' Reads the decimal settings of the logged-in company and branch before any data is
            ' loaded.
            Call Carrega_Configuracoes_Filial()

            'Vou trocar o evento de focus para alterar a cor de fundo do campo
            Call Cria_TxtFoco(Me)

            ' Gravar and Localizar open this recordset without passing a connection, so the
            ' connection and client cursor must be set here beforehand.
            With TbEntidades_Dependentes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Runs before the grid is first bound, so AutoGenerateColumns is already off when the
            ' data arrives.
            Call Alinha_Header()

            ' The header must be filled first because the grid query filters on ed_Entidade.
            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            ' Novo(0) goes through the same checks as the new-record key. It exits at once if
            ' btn_Novo is disabled at this point.
            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' btn_Editar is enabled only in view mode for users with X_ALTERAR, so the edit key
            ' does nothing otherwise.
            If btn_Editar.Enabled = False Then Exit Sub

            ' Mode 3 enables the fields and Save, and enables Delete only with X_EXCLUIR.
            Call Controla_Botoes(3)

            'Foco no primeiro Campo
            If txt_Empresa.Enabled Then txt_Empresa.Focus()
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' For a stored row, editing is undone by reloading it from the database, which also
            ' returns to view mode. For an unsaved entry, the fields are reset and new mode starts
            ' again.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' Delete is enabled in mode 1 as well as mode 3, so this command also abandons an
            ' unsaved entry through the Else branch.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do %ICMS : " & txt_PrICMS.Text & "?",
                          MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia()

                ' The row is deleted by CD_ID, the key of the loaded entry, so edits to the
                ' company or branch fields do not change which row is removed.
                Call Deleta_Dados("TBL_MATERIAIS_ICMS_EMPRESA_FILIAL", "(CD_ID = " & CLng(lbl_ID.Text) & ")")

                ' Moves the remembered grid index back one row, since the deleted row is removed
                ' from the grid on reload.
                Linha_Atual = (Linha_Atual - 1)
            Else
                ' There is no stored row, so confirming only discards what was typed.
                If MsgBox("Cancelar Cadastro?",
                          MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            'Carrego os Itens
            Call Carrega_Totais_Itens()

            'Coloco o formulario em modo Novo
            Call Novo(2)

            ' Novo(2) is used instead of Novo(0) so the save prompt and button checks are skipped
            ' and the shared recordset is closed before the next entry.
            If txt_Empresa.Enabled Then txt_Empresa.Focus()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid and then formats the numeric fields, so a grid refresh also normalises the
    ''' percentage text.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            'Vou carregar os dados dos Totais dos Itens
            Call Carrega_Grid_Itens()

            'Efetuo a formatação
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is a user request. btn_Editar is disabled in new mode, in edit mode, and
            ' in view mode without X_ALTERAR, and in those cases the user is asked to save first.
            ' If Gravar leaves error icons, the method stops so the typed data is not lost.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                Else
                    If btn_Editar.Enabled = False AndAlso MsgBox("Salvar Registro?",
                                                                                  MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                                                                                  My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            ' Closing the shared recordset for Comando 2 makes the next Gravar open it again and
            ' add a new row instead of updating the one last loaded.
            If Comando = 2 AndAlso TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()

            'Zero os Text Box 
            Call Type_Cast(Me)

            ' Type_Cast runs before the switch to mode 1, so the fields are reset before they are
            ' enabled.
            Call Controla_Botoes(1)

            Call Formata_Campos()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Save is enabled only in modes 1 and 3, so the save key does nothing in view mode.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab moves focus off the field being edited before the required-field
            ' checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Formatting runs before the checks. An empty or non-numeric percentage has already
            ' become 0 in Standard format, so a zero rate is caught only by the ECF rule when the
            ' situation starts with T.
            Call Formata_Campos()

            'Valido os TextBox
            If Not IsNumeric(txt_Empresa.Text) Then
                ' These checks only set error icons. The decision to stop is made once, after all
                ' fields have been marked.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_PrICMS.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrICMS, "Aliq. ICMS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs after the percentage check and sets or clears the message on txt_PrICMS, so its
            ' result is the one the field keeps.
            ValidarSituacaoTributariaEcf()

            ' Error icons left by the field Validating handlers also block saving here, not only
            ' the ones set above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check runs only for new rows. A numeric AL_ICMS found for the same
            ' company, branch and material means the combination already exists. Saving an
            ' existing row skips this check.
            If Not IsNumeric(lbl_ID.Text) AndAlso
                IsNumeric(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS",
                "TBL_MATERIAIS_ICMS_EMPRESA_FILIAL", "CD_EMPRESA = " & CLng(txt_Empresa.Text) & " AND CD_FILIAL = " & CLng(txt_Filial.Text) & "AND CD_MATERIAL = " & CLng(ed_Entidade.Text))) Then

                MsgBox("Já existe %ICMS  para a Empresa " & txt_Empresa.Text & " e Flial " & txt_Filial.Text & " !", _
                     MsgBoxStyle.Exclamation, _
                     My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia()

            Dim SQLTotais As String

            With TbEntidades_Dependentes

                ' A closed recordset means there is no loaded row. It is opened on the base table
                ' filtered by CD_ID = 0, with a pessimistic lock, as an updatable set for AddNew.
                ' When it is already open it holds the row Localizar read, and the assignments
                ' below change that row.
                If .State = 0 Then

                    SQLTotais = "SELECT * FROM DBO.TBL_MATERIAIS_ICMS_EMPRESA_FILIAL WHERE (CD_ID = 0)"
                    .Open(SQLTotais, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQLTotais = String.Empty

                End If

                'Crio um novo Registro
                If Not IsNumeric(lbl_ID.Text) Then
                    ' Only a new row gets the creating user and the creation date. Both are taken
                    ' once and never overwritten by later saves.
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If

                ' The updating user and update time are written on every save, new or existing.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_MATERIAL").Value = ed_Entidade.Text
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                ' An empty or non-numeric CME code is stored as NULL, which matches its Validating
                ' handler letting the field stay empty.
                .Fields("CD_CME_DUF").Value = IIf(IsNumeric(txt_CmeDentroUf.Text), txt_CmeDentroUf.Text, DBNull.Value)
                .Fields("AL_ICMS").Value = CDbl(txt_PrICMS.Text)

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If String.IsNullOrEmpty(cmb_SituacaoTributariaEcf.Text) Then
                    .Fields("NR_SITTRIBUTARIA_ECF").Value = DBNull.Value
                Else
                    ' Only the first character of the combo text is stored. Localizar maps I, N, F
                    ' and T back to items 1 to 4 and anything else to item 0, so the combo items
                    ' must keep that order and starting letters.
                    .Fields("NR_SITTRIBUTARIA_ECF").Value = cmb_SituacaoTributariaEcf.Text.Substring(0, 1)
                End If

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row the generated identity becomes lbl_ID. Both branches then reload
            ' through Localizar, which reopens the shared recordset on the view row and switches
            ' to view mode, where the change log is written.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = CStr(Busca_Identity("TBL_MATERIAIS_ICMS_EMPRESA_FILIAL"))

                Codigo_Pesquisado = CLng(lbl_ID.Text)

                Call Localizar()
            Else
                'Gero Codigo_Pesquisado para gerar a consulta quando chamar Localizar
                Codigo_Pesquisado = CLng(lbl_ID.Text)

                Call Localizar()
            End If

            'Carrego os Itens
            Call Carrega_Totais_Itens()

            ' When the global X_Novo_Registro_Item is set, the new-record key is sent so the next
            ' entry starts right after a save.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception

            'Cancelo o Update
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()

            ' A failed save first cancels the pending AddNew or edit on the shared recordset, but
            ' only when it is open and on a record, so the next attempt starts clean.
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' The grid must contain a CD_ID column, because its value becomes the code that
            ' Localizar opens.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            'Vou carregar o codigo conforme a linha selecionada no DataGridView
            Codigo_Pesquisado = CType(dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value, Int64)
            ' Remembers which grid row was opened; Excluir moves this index back after deleting.
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Localizar()
        Try
            ' Codigo_Pesquisado is a shared code that callers set just before calling; 0 means
            ' there is nothing to load.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            Dim SQL As String

            With TbEntidades_Dependentes

                ' Closing first discards any pending new row, so the recordset always ends up on
                ' the requested view row.
                If .State = 1 Then .Close()

                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_ICMS_EMPRESA_FILIAL WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                ' The recordset stays open after loading, so a later Gravar updates this row
                ' directly.
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The code is reset right after use, so a later call does not reload a stale row
                ' by mistake.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                'Data de Cadastro
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    ' Each field is checked before it is copied, so a NULL column leaves the
                    ' control as Type_Cast set it. If no row matches, reading Fields at EOF raises
                    ' an error that Trata_Erros reports.
                    lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                End If

                'Data de Atualizacao
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                End If

                'Usuario de Cadastro
                lbl_Usuario.Text = .Fields("DS_LOGIN").Value.ToString

                'Usuario que Atualizou
                lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value.ToString

                ' The CME description comes from the view, so the label is filled without running
                ' the field's lookup.
                lbl_CmeDentroUf.Text = .Fields("DS_CME").Value.ToString

                'Codigo da Entidade
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = CStr(.Fields("CD_ID").Value)
                End If

                'Codigo do Material
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                    ed_Entidade.Text = CStr(.Fields("CD_MATERIAL").Value)
                End If

                'Codigo da Empresa
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then
                    txt_Empresa.Text = CStr(.Fields("CD_EMPRESA").Value)
                End If

                'Codigo da Filial
                If IsNumeric(.Fields("CD_FILIAL").Value) Then
                    txt_Filial.Text = CStr(.Fields("CD_FILIAL").Value)
                End If

                'Cme dentro UF
                If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                    txt_CmeDentroUf.Text = CStr(.Fields("CD_CME_DUF").Value)
                End If

                'Aliq ICMS
                If IsNumeric(.Fields("AL_ICMS").Value) Then
                    txt_PrICMS.Text = CStr(.Fields("AL_ICMS").Value)
                End If

                ' Turns the stored one-letter ECF code back into a combo position; an empty or
                ' unknown code selects the first item.
                Select Case .Fields("NR_SITTRIBUTARIA_ECF").Value.ToString
                    Case "I"
                        cmb_SituacaoTributariaEcf.SelectedIndex = 1
                    Case "N"
                        cmb_SituacaoTributariaEcf.SelectedIndex = 2
                    Case "F"
                        cmb_SituacaoTributariaEcf.SelectedIndex = 3
                    Case "T"
                        cmb_SituacaoTributariaEcf.SelectedIndex = 4
                    Case Else
                        cmb_SituacaoTributariaEcf.SelectedIndex = 0
                End Select

            End With

            ' Storing the active control's text as txt_DescCampo makes that field's Validating
            ' treat the loaded value as unchanged and skip its lookup.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' This overwrites ed_Entidade with the code currently on frm_Materiais, after it was
            ' set from CD_MATERIAL above.
            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            ' View mode also takes the change-log snapshot, so it must run after every control has
            ' been filled.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Example: an empty field becomes "0" and then "0.00". An input of 18 becomes "18.00",
            ' with separators from the current culture.
            If Not IsNumeric(txt_PrICMS.Text) Then txt_PrICMS.Text = CStr(0)

            ' The Standard format always writes two decimals and a thousands separator.
            txt_PrICMS.Text = Format(txt_PrICMS.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Controla Menu"

    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user without insert, delete and update rights gets read-only fields and all
            ' editing buttons disabled, whatever Comando is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo is called with 1 where fields should be editable and with 2 where
                ' they should be read-only.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' The modes are 1 for new, 3 for edit and 4 for view; any other value changes only
                ' the print button and the header.
                Select Case Comando

                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Delete stays enabled in new mode so Excluir can abandon an unsaved
                            ' entry.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element means the next view-mode entry
                        ' only records a baseline and writes no log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'Carrego Campos Númericos Zerados
                        Call Formata_Campos()

                        'Limpa todos os erros do provider
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR this mode changes nothing, and the buttons stay as they
                    ' were in view mode.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' View mode locks the fields, enables New and Edit by permission, and disables
                    ' Save, Delete and Cancel.
                    Case 4
                        Call Habilita_Campo(2, Me)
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

                        'Limpa todos os erros do provider
                        frm_Principal.ErrorProvider.Clear()

                        'GeraLog
                        Vetor_Dados_Atual = CType(Carrega_Vetor_Dados_Tela(Me), String())

                        ' The log is written only when a baseline exists, and it is then keyed by
                        ' lbl_ID. The current snapshot becomes the baseline for the next
                        ' comparison.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_ICMS_EMPRESA_FILIAL", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        'Atualiza Vetor Dados Depois
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
                ' Printing is disabled in every mode for users who have any permission.
                btn_Imprimir.Enabled = False
            End If

            ' Every mode change refreshes the material header from frm_Materiais.
            Call Carrega_Dados_Cabecalho()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its configured function key, so a click and the key press
            ' both go through the form's KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Reads the unit-value decimal count of the logged-in company and branch, which come from
    ''' Codigo_Empresa and Codigo_Filial, not from the fields on this form.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim SQL As String
            Dim Tabela As Recordset
            Tabela = New Recordset
            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Busco Qtd Casa Decimais Valor Unitário
            SQL = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial &
                " AND CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, SQL)
            SQL = String.Empty

            If Tabela.RecordCount > 0 Then

                If IsNumeric(Tabela.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = CInt(Tabela.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value)
                Else
                    ' A NULL setting falls back to 2 decimals. When no branch row exists, the
                    ' earlier value is kept.
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
            End If

            Tabela.Close()
            Tabela = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Centres the header of the first grid column.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' With automatic column generation off, the grid shows only its designer columns when
            ' the view is bound.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region " % ICMS dentro UF"
    Private Sub txt_PrICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_PrICMS.GotFocus
        Call ComFocus(Me, txt_PrICMS, "Percentual de ICMS.", 0)
    End Sub
    Private Sub txt_PrICMS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrICMS.KeyPress
        ' NumerosD also receives the current text, so whether a key is accepted can depend on what
        ' has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_PrICMS.LostFocus
        Call SemFocus(Me, txt_PrICMS, 1)
    End Sub
    Private Sub txt_PrICMS_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrICMS.Validating
        ' Unchanged text skips the work. A changed value is reformatted and rechecked against the
        ' ECF situation, for example a zero rate with a T situation.
        If txt_PrICMS.Text <> txt_DescCampo Then
            Formata_Campos()
            ValidarSituacaoTributariaEcf()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Refreshes the header after the form becomes visible, in case frm_Materiais changed after
    ''' load.
    ''' </summary>
    Private Sub frm_Materiais_ICMS_Empresa_Filial_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        'Carregar a Descricao do Produto
        Call Carrega_Dados_Cabecalho()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Sends the table-information key, which KeyDown sends to Informacao_Tabelas.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "txt_CmeDentroUf"
    Private Sub txt_CmeDentroUf_GotFocus(sender As Object, e As EventArgs) Handles txt_CmeDentroUf.GotFocus
        Call ComFocus(Me, txt_CmeDentroUf, "Código da Natureza Dentro da UF.", 1)
    End Sub
    Private Sub txt_CmeDentroUf_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CmeDentroUf.KeyDown
        ' The search key Cd_Campo_Pesq opens the same CME search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarNaturezaDentroUf()
        End If
    End Sub
    Private Sub txt_CmeDentroUf_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CmeDentroUf.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CmeDentroUf_LostFocus(sender As Object, e As EventArgs) Handles txt_CmeDentroUf.LostFocus
        Call SemFocus(Me, txt_CmeDentroUf, 2)
    End Sub
    Private Sub txt_CmeDentroUf_Validating(sender As Object, e As CancelEventArgs) Handles txt_CmeDentroUf.Validating

        ' Text left unchanged since focus keeps its current label and error state.
        If txt_CmeDentroUf.Text = txt_DescCampo Then Exit Sub

        Dim mensagemErrorProvider As String = ""

        If IsNumeric(txt_CmeDentroUf.Text) Then

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Dentro UF."
            Application.DoEvents()

            ' Only a CME with CD_TRANSACAO = 2 and X_FATURAMENTO = 1 is accepted; any other code
            ' gets no description.
            Dim sqlNaturezaDentroUf As String = String.Format("SELECT DS_CME FROM TBL_CME WHERE CD_CME = {0} AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1", CLng(txt_CmeDentroUf.Text))

            ' The check below treats an empty result as meaning no CME was found.
            lbl_CmeDentroUf.Text = retornarValorConsulta(Of String)(sqlNaturezaDentroUf, "", False)

            ' An unknown code keeps focus here. The label stays empty and the error message is set
            ' below.
            If lbl_CmeDentroUf.Text.Equals("") Then
                mensagemErrorProvider = "Nenhuma Natureza com este Código."
                e.Cancel = True
            End If
        Else
            ' Empty or non-numeric text clears the description and, through the empty message
            ' below, also the error, which keeps this field optional.
            lbl_CmeDentroUf.Text = ""
        End If

        ' Runs on every path that reaches it, so a valid or empty code always clears an earlier
        ' error.
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CmeDentroUf, mensagemErrorProvider, ErrorIconAlignment.MiddleLeft)

    End Sub
    Private Sub btn_CmeDentroUf_Click(sender As Object, e As EventArgs) Handles btn_CmeDentroUf.Click
        PesquisarNaturezaDentroUf()
    End Sub
    Private Sub PesquisarNaturezaDentroUf()
        ' The field-specific suffix on frm_Nome sets this lookup apart from the company and branch
        ' searches, which pass only the form name.
        frm_Nome = Me.Name & "_CmeDentroUf"
        Call Centra_Pesquisa(frm_PesqCME, "frm_CME")
    End Sub
#End Region

#Region "Valida Situação Tributária ECF"
    Private Sub ValidarSituacaoTributariaEcf()
        ' The check applies only when the ECF text starts with T and the rate is 0 or less.
        ' Example: a T situation with "0.00" sets the error, while the same rate with any other
        ' situation clears it.
        If Not String.IsNullOrEmpty(cmb_SituacaoTributariaEcf.Text) AndAlso
            cmb_SituacaoTributariaEcf.Text.Substring(0, 1).Equals("T") AndAlso ToDouble(txt_PrICMS.Text) <= 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrICMS,
                                "Alíquota deve ser Maior que Zero - Produto Tributado.", ErrorIconAlignment.MiddleLeft)
        Else
            ' The Else branch clears any message on txt_PrICMS, including one set just before in
            ' Gravar, so this check decides the field's final state.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrICMS,
                                "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub
#End Region

End Class
