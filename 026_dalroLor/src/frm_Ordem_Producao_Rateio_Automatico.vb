' Lets a user pick production order entries by filters, move them between two per-user work tables
' and spread an entered amount across the picked entries before handing each one to
' OrdemProducaoServico. Gera_Ordens fills DBO.TMP_RATEIO_CUSTOS_OP from
' DBO.SEL_GERA_RATEIO_CUSTOS_OP. Double-clicking a row moves it between that table and
' DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS, and every move rewrites VL_RATEADO for all picked rows.
' btn_Ratear_Click then applies the aggregated cost to each picked entry and, where a ledger table
' is configured, posts it. Both work tables are keyed by CD_USUARIO and are emptied on load and
' after a finished apportionment. The filled datasets and the total label that serves as the
' divisor must be reloaded after each table change and before shares are computed.
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Estoque

Public Class frm_Ordem_Producao_Rateio_Automatico
    ''' <summary>
    ''' Recordset filled by Get_Permissao_Usuario during Load with this user's permissions for the
    ''' form.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Holds this user's rows of DBO.TMP_RATEIO_CUSTOS_OP; Carrega_Grid_Ordens clears and refills
    ''' it, and Bs_Ordens feeds it to dgv_Ordens and nav_Bar.
    ''' </summary>
    Dim Ds_Ordens As New DataSet
    Dim Bs_Ordens As New BindingSource
    ''' <summary>
    ''' Recreated on every Carrega_Grid_Ordens call from CnBanco's connection string, so it opens
    ''' its own OleDb connection rather than sharing the ADODB one.
    ''' </summary>
    Dim Dt_Adapter_Ordens As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Holds this user's rows of DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS; its VL_TOTAL sum becomes
    ''' lbl_VlTotal_Selecionado, the divisor used when amounts are apportioned.
    ''' </summary>
    Dim Ds_Ordens_Selecionadas As New DataSet
    Dim Bs_Ordens_Selecionadas As New BindingSource
    Dim Dt_Adapter_Ordens_Selecionadas As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Built once in Load from the session user, branch and company codes; btn_Ratear_Click is the
    ''' only caller and needs Load to have run first.
    ''' </summary>
    Private _ordemProducaoServico As OrdemProducaoServico

    ''' <summary>
    ''' Fills the company and branch boxes with the session codes and creates the service. It then
    ''' reads permissions and runs Alinha_Header, which also empties both work tables for this user.
    ''' Because of that, each opening of the form starts with empty lists even if an earlier session
    ''' left rows behind.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Rateio_Automatico_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        txt_Empresa.Text = Codigo_Empresa
        txt_Filial.Text = Codigo_Filial

        ' The service gets the same session codes shown in the boxes and the shared repository
        ' instance, which btn_Ratear_Click also uses directly for its lookups.
        _ordemProducaoServico = New OrdemProducaoServico(Codigo_Usuario, Codigo_Filial, Codigo_Empresa, RepositorioBaseEmpresarial.ObterInstancia)

        Get_Permissao_Usuario(TbPermissoes, Me)
        Alinha_Header()
        Carrega_Imagens()
        Carrega_Configuracoes_Formulario(Me)


    End Sub
    ''' <summary>
    ''' Takes button images from frm_Principal.img_Menus by position, so these indexes depend on the
    ''' order of that list. A missing index raises, and the catch stops the remaining assignments.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Ratear.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
        Catch ex As Exception
            ' The catch blocks throughout send the exception text plus the current method name and
            ' this form's name to Trata_Erros. The handler then simply returns, so a failed step
            ' leaves the screen as far as it got.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets header alignment by column index for both grids and turns off AutoGenerateColumns, so
    ''' binding uses only the designer columns. After the formatting it deletes this user's rows
    ''' from both work tables, which makes it part of form start-up and not only formatting.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Ordens.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Column 6 is left at its default in both grids, and columns 7 and 9 get right
            ' alignment.
            dgv_Ordens.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordens.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens.AutoGenerateColumns = False

            '==================================================================
            dgv_Ordens_Selecionadas.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens_Selecionadas.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens_Selecionadas.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens_Selecionadas.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens_Selecionadas.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens_Selecionadas.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens_Selecionadas.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordens_Selecionadas.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ordens_Selecionadas.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordens_Selecionadas.AutoGenerateColumns = False

            '==================================================================
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' DoEvents lets the status bar repaint before the blocking deletes below run on the UI
            ' thread.
            Application.DoEvents()

            ' Only rows whose CD_USUARIO matches the session user are removed; other users' rows
            ' in the shared work tables stay.
            Executar_Consulta("DELETE FROM DBO.TMP_RATEIO_CUSTOS_OP WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
            Executar_Consulta("DELETE FROM DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Empty text skips the check, so the field may stay blank. A numeric code is looked up in
    ''' DBO.TBL_EMPRESAS. A missing code sets the error icon and cancels validation, which keeps
    ''' focus in the box. A found code shows its name and clears the icon. Any non-numeric text
    ''' clears the label and the icon without a lookup.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = "" Then
                Exit Sub
            End If

            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim rsEmpresa As New ADODB.Recordset
                Dim Sql As String
                With rsEmpresa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount an accurate count, which the
                    ' not-found test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsEmpresa, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps the user in the field until a valid code or a
                        ' non-numeric value is entered.
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed in both branches, after the name has been copied
                    ' into the label.
                    .Close()
                    rsEmpresa = Nothing
                End With

            Else

                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Records this form's name in the shared frm_Nome, then opens the company search through
    ''' Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the field hint through ComFocus when the box gains focus, and SemFocus undoes it on
    ''' leaving; the numeric argument is passed through unchanged.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Try
            ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Try
            SemFocus(Me, txt_Filial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Skips the lookup when the box still shows txt_DescCampo. The branch query is limited by the
    ''' session Codigo_Empresa, not by the code typed in txt_Empresa. For example, with company 2
    ''' typed but session company 1, branch 3 is looked up under company 1.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim rsFilial As New ADODB.Recordset
                Dim Sql As String
                With rsFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsFilial, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling on an unknown branch keeps focus here, and the error icon
                        ' also blocks Gera_Ordens through Verifica_ErrorProvider.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rsFilial = Nothing
                End With

            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets frm_Nome to this form and opens the branch search form.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Has no empty-text shortcut: blank or non-numeric text just clears the label and the icon. A
    ''' numeric value is looked up as an item code. The inner joins to the cost header and to
    ''' TBL_MATERIAIS mean an item without a matching header or material counts as not found and
    ''' cancels validation. The label shows the header description DS_NOME.
    ''' </summary>
    Private Sub txt_Custo_Agregado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Custo_Agregado.Validating
        Try
            If IsNumeric(txt_Custo_Agregado.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Agregado."
                Application.DoEvents()

                Dim rsCusto As New ADODB.Recordset
                Dim Sql As String
                With rsCusto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT I.CD_CUSTO_ITEM AS CD_CODIGO, C.DS_CUSTO AS DS_NOME, M.DS_MATERIAL AS DS_MATERIAL, I.PR_CUSTO AS PR_CUSTO, I.VL_CUSTO AS VL_CUSTO " &
                          "FROM DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM I " &
                          "INNER JOIN TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO C ON I.CD_CUSTO = C.CD_CUSTO " &
                          "INNER JOIN TBL_MATERIAIS M ON I.CD_MATERIAL = M.CD_MATERIAL " &
                          "WHERE I.CD_CUSTO_ITEM = " & txt_Custo_Agregado.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsCusto, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Custo_Agregado, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A code that passes here is later converted with CType to Integer and
                        ' passed to the service in btn_Ratear_Click.
                        e.Cancel = True
                    Else
                        lbl_Custo_Agregado.Text = .Fields("DS_NOME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Custo_Agregado, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rsCusto = Nothing
                End With

            Else

                lbl_Custo_Agregado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Custo_Agregado, "", ErrorIconAlignment.MiddleLeft)

            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The search key opens the cost lookup. The info key, pressed without Shift, calls
    ''' Informacao_Tabelas and returns. Both tests use the non-short-circuit And, so each part is
    ''' evaluated.
    ''' </summary>
    Private Sub txt_Custo_Agregado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Custo_Agregado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Custo_Agregado_Click(sender, e)
            End If

            ' e.Shift is a Boolean, so comparing it with 0 is true only when Shift is not held.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "", "")
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The typed character is replaced by whatever Numeros returns for its code, so that function
    ''' alone decides which keys reach the box.
    ''' </summary>
    Private Sub txt_Custo_Agregado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Custo_Agregado.KeyPress
        Try
            e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other search buttons, this passes frm_Nome itself as the second argument to
    ''' Centra_Pesquisa instead of a fixed form name.
    ''' </summary>
    Private Sub btn_Custo_Agregado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Custo_Agregado.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqPadrao, frm_Nome, False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the entity hint through ComFocus when the box gains focus.
    ''' </summary>
    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Try
            ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Try
            SemFocus(Me, txt_Entidade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' This filter uses NumerosP instead of Numeros and has no Try block, so an exception here is
    ''' not sent to Trata_Erros.
    ''' </summary>
    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = ChrW(NumerosP(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Opens the entity search when the configured search key is pressed, then returns.
    ''' </summary>
    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the branch check: txt_DescCampo skips it and a numeric code is looked up.
    ''' The entity query is not limited by company or branch. An unknown code cancels validation and
    ''' sets the icon.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim rsEntidade As New ADODB.Recordset
                Dim Sql As String
                With rsEntidade
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsEntidade, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rsEntidade = Nothing
                End With

            Else

                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the entity search, passing the fixed name "frm_Clientes" to Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Date boxes pass 0 as the last ComFocus argument where the code boxes pass 1; SemFocus gets 1
    ''' for both.
    ''' </summary>
    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Try
            ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Try
            SemFocus(Me, txt_DtInicial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Date input goes through the same Numeros character filter as the cost box.
    ''' </summary>
    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A non-empty start date must pass Format_Data, and failure cancels and keeps focus. Success
    ''' copies the start date into the final box, overwriting what was there, so a new start first
    ''' gives a one-day range. Clearing the start also clears the final date, which drops the date
    ''' filter in Gera_Ordens. Both icons are cleared at the end.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Overwriting here also clears any earlier range error, since the two dates
                    ' are now equal.
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                txt_DtFinal.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Try
            ComFocus(Me, txt_DtFinal, "Data Final.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Try
            SemFocus(Me, txt_DtFinal, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A final date earlier than the start only sets the error icon and does not cancel, so focus
    ''' can move on. Gera_Ordens and the grid double-click then refuse to run through
    ''' Verifica_ErrorProvider until it is corrected. An empty final box is refilled from the start
    ''' date.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                ElseIf CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Empty text is never a date, so this branch always copies the start date, which
                ' may itself be empty.
                If IsDate(txt_DtFinal.Text) = False Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The order range boxes have no Validating handler; their text is read only by Gera_Ordens,
    ''' through Val.
    ''' </summary>
    Private Sub txt_Ordem_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Inicial.GotFocus
        Try
            ComFocus(Me, txt_Ordem_Inicial, "Número da Ordem Inicial.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order numbers go through NumerosP, the same filter as the company, branch and entity boxes.
    ''' </summary>
    Private Sub txt_Ordem_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ordem_Inicial.KeyPress
        e.KeyChar = ChrW(NumerosP(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Ordem_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Inicial.LostFocus
        Try
            SemFocus(Me, txt_Ordem_Inicial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Ordem_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Final.GotFocus
        Try
            ComFocus(Me, txt_Ordem_Final, "Número da Ordem Final.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Ordem_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ordem_Final.KeyPress
        e.KeyChar = ChrW(NumerosP(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Ordem_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Final.LostFocus
        Try
            SemFocus(Me, txt_Ordem_Final, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reuses the keyboard path by sending the key that Cd_Pesquisar names, wrapped in braces for
    ''' SendKeys. The form's KeyDown handler then turns that key into Gera_Ordens.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the Cd_Sair key so the form's KeyDown handler closes the form.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Clears Ds_Ordens and refills it with this user's rows from the available-orders table
    ''' through a new adapter. The BindingSource is then bound to that table by name, and it is
    ''' attached to both the navigator and the grid. Each call rebinds, so the grid and navigator
    ''' always show the table as it was just read.
    ''' </summary>
    Private Sub Carrega_Grid_Ordens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos."
            Application.DoEvents()

            Dim Sql As String = ""
            Loading_Inicia(False)

            '================================================================================================================
            'Limpa o Datasource
            '================================================================================================================
            Ds_Ordens.Clear()
            '================================================================================================================
            Sql = "SELECT * FROM DBO.TMP_RATEIO_CUSTOS_OP WHERE CD_USUARIO = ?"
            '================================================================================================================
            Dt_Adapter_Ordens = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
            ' OleDb parameters are positional, so the "?" name is irrelevant; only the order and
            ' the Long value matching CD_USUARIO matter.
            Dt_Adapter_Ordens.SelectCommand.Parameters.AddWithValue("?", CLng(Codigo_Usuario))
            ' Filling under the same table name each time keeps the Tables lookup on the next line
            ' valid after Clear.
            Dt_Adapter_Ordens.Fill(Ds_Ordens, "DBO.TMP_RATEIO_CUSTOS_OP")
            Bs_Ordens.DataSource = Ds_Ordens
            Bs_Ordens.DataMember = Ds_Ordens.Tables("DBO.TMP_RATEIO_CUSTOS_OP").TableName
            nav_Bar.BindingSource = Bs_Ordens

            dgv_Ordens.DataSource = Bs_Ordens
            Loading_Fim(False)
            Sql = ""

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the picked-orders grid the same way and then refreshes the totals. Every
    ''' apportionment step depends on the totals being refreshed here, because the share loops read
    ''' the divisor from lbl_VlTotal_Selecionado and not from the data.
    ''' </summary>
    Private Sub Carrega_Grid_Ordens_Selecionadas()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos."
            Application.DoEvents()

            Dim Sql As String = ""
            Loading_Inicia(False)

            '================================================================================================================
            'Limpa o Datasource
            '================================================================================================================
            Ds_Ordens_Selecionadas.Clear()
            '================================================================================================================
            Sql = "SELECT * FROM DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS WHERE CD_USUARIO = ?"
            '================================================================================================================
            Dt_Adapter_Ordens_Selecionadas = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
            Dt_Adapter_Ordens_Selecionadas.SelectCommand.Parameters.AddWithValue("?", CLng(Codigo_Usuario))
            Dt_Adapter_Ordens_Selecionadas.Fill(Ds_Ordens_Selecionadas, "DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS")
            Bs_Ordens_Selecionadas.DataSource = Ds_Ordens_Selecionadas
            Bs_Ordens_Selecionadas.DataMember = Ds_Ordens_Selecionadas.Tables("DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS").TableName
            dgv_Ordens_Selecionadas.DataSource = Bs_Ordens_Selecionadas
            Loading_Fim(False)
            ' With rows present, the label gets the sum of VL_TOTAL and the document count gets
            ' the row count. For example, rows of 300 and 700 give a total of 1000 and a count of
            ' 2. With no rows, all three labels are reset to 0.
            If dgv_Ordens_Selecionadas.RowCount > 0 Then
                ' VL_TOTAL reaches the picked table from the available table, which Gera_Ordens
                ' fills through ISNULL(VL_TOTAL, 0), so the sum stays numeric for rows that came
                ' that way.
                lbl_VlTotal_Selecionado.Text = CDbl(Ds_Ordens_Selecionadas.Tables("DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS").Compute("Sum(VL_TOTAL)", ""))
                lbl_NrDocumentos.Text = dgv_Ordens_Selecionadas.RowCount
            Else
                lbl_VlTotal_Selecionado.Text = 0
                lbl_NrQuantidade.Text = 0
                lbl_NrDocumentos.Text = 0
            End If
            Sql = ""

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Refuses to run while any field shows an error icon. Otherwise it builds a WHERE clause from
    ''' the filled filters and may empty the picked list. It then replaces this user's available
    ''' list with matching rows from DBO.SEL_GERA_RATEIO_CUSTOS_OP and reloads the grid. It is
    ''' Public and is also reached from the form's Cd_Pesquisar key.
    ''' </summary>
    Public Sub Gera_Ordens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
            Application.DoEvents()


            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Starting with an always-present condition lets every optional filter below be
            ' appended with a leading AND.
            Dim Sql As String = "(CD_ENTRADA > 0) "
            ' The date range is added only when the final box holds a date, but both boxes are
            ' read. Each date is written as year-month-day text and converted with SQL Server
            ' style 102. The DtFinal validator copies the start date into an empty final box,
            ' which normally keeps both set.
            If IsDate(txt_DtFinal.Text) = True Then
                Sql = Sql + " AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " &
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If
            ' The order range is added only when the final number is filled. Val turns an empty
            ' start into 0, so leaving the start empty with final 150 gives BETWEEN 0 AND 150.
            If Trim(txt_Ordem_Final.Text) <> "" Then
                Sql = Sql + " AND (CD_ENTRADA BETWEEN " & CLng(Val(txt_Ordem_Inicial.Text)) & " AND " & CLng(Val(txt_Ordem_Final.Text)) & ")"
            End If
            ' Company, branch and entity filters are added only when their boxes are numeric, so a
            ' blank box means no restriction on that column.
            If IsNumeric(txt_Empresa.Text) Then
                Sql = Sql + " AND (CD_EMPRESA =" & txt_Empresa.Text & ")"
            End If
            If IsNumeric(txt_Filial.Text) Then
                Sql = Sql + " AND (CD_FILIAL =" & txt_Filial.Text & ")"
            End If
            If IsNumeric(txt_Entidade.Text) Then
                Sql = Sql + " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"
            End If

            ' Answering No keeps the picked rows, and the new available list is built without
            ' excluding them, so the same entry can then appear in both grids.
            If dgv_Ordens_Selecionadas.RowCount > 0 Then
                If MsgBox("Limpar Ordens Selecionadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Ordens Selecionadas."
                    Application.DoEvents()

                    Executar_Consulta("DELETE FROM DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
                    Carrega_Grid_Ordens_Selecionadas()
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Emptying this user's available rows first makes the insert below replace the list
            ' rather than append to it.
            Executar_Consulta("DELETE FROM DBO.TMP_RATEIO_CUSTOS_OP WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))

            frm_Principal.st_Status.Text = "Aguarde... Gerando Notas a Ratear."
            Application.DoEvents()

            ' Copies the matching rows into the available table with this user's code appended as
            ' a literal column. ISNULL stores a missing total as 0, which keeps later sums and
            ' shares numeric.
            CnBanco.Execute("INSERT INTO DBO.TMP_RATEIO_CUSTOS_OP (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_ENTRADA, VL_TOTAL," &
                            "CD_USUARIO )" &
                            "SELECT                                CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_ENTRADA, ISNULL(VL_TOTAL, 0), " & Codigo_Usuario &
                            "FROM DBO.SEL_GERA_RATEIO_CUSTOS_OP WHERE " & Sql)


            Carrega_Grid_Ordens()
            ' These labels are reset as text in comma-decimal form after the grid reload.
            lbl_NrQuantidade.Text = "0,00"
            lbl_NrDocumentos.Text = "0,00"
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Empties both of this user's work tables and reloads both grids. The reload of the empty
    ''' picked grid resets the total and count labels. Type_Cast and Formata_Campos then reset and
    ''' reformat the input fields.
    ''' </summary>
    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            Executar_Consulta("DELETE FROM DBO.TMP_RATEIO_CUSTOS_OP WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
            Executar_Consulta("DELETE FROM DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
            Carrega_Grid_Ordens()
            Carrega_Grid_Ordens_Selecionadas()
            Type_Cast(Me)
            Formata_Campos()


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Any non-numeric value in the amount box, quantity label or total label becomes 0. Each is
    ''' then rewritten with the "Standard" named format, which uses two decimals and group
    ''' separators, so 1234,5 is shown as 1.234,50 under a comma-decimal culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(txt_VlRatear.Text) = False Then
                txt_VlRatear.Text = 0
            End If

            If IsNumeric(lbl_NrQuantidade.Text) = False Then
                lbl_NrQuantidade.Text = 0
            End If

            If IsNumeric(lbl_VlTotal_Selecionado.Text) = False Then
                lbl_VlTotal_Selecionado.Text = 0
            End If

            ' Formatting runs after the zero substitution, so each of the three always ends up
            ' holding a formatted number.
            txt_VlRatear.Text = Format(txt_VlRatear.Text, "Standard")
            lbl_NrQuantidade.Text = Format(lbl_NrQuantidade.Text, "Standard")
            lbl_VlTotal_Selecionado.Text = Format(lbl_VlTotal_Selecionado.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The Cd_Pesquisar key without Shift runs Gera_Ordens, and the Cd_Sair key without Shift
    ''' closes the form. e.Handled stays False, so the key is not consumed here. The button handlers
    ''' above depend on this handler receiving the keys they send.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Rateio_Automatico_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Gera_Ordens()
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The company box accepts only what NumerosP lets through; it has no Try block.
    ''' </summary>
    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = ChrW(NumerosP(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key in the company box opens the company search.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = ChrW(NumerosP(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key in the branch box opens the branch search.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An amount of zero or less only sets the error icon and does not cancel. The grid
    ''' double-click and btn_Ratear_Click then refuse to proceed through Verifica_ErrorProvider.
    ''' Formata_Campos then rewrites the amount with two decimals.
    ''' </summary>
    Private Sub txt_VlRatear_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlRatear.Validating
        Try

            If CDbl(txt_VlRatear.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlRatear, "Valor a Ratear deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlRatear, "", ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlRatear_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlRatear.KeyPress
        ' Passes the active control's current text along with the key code, so NumerosD can decide
        ' based on what is already typed.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Moves the double-clicked available order into the picked list and recomputes every picked
    ''' row's share. The shares are amount times row total divided by the picked total. For example,
    ''' an amount of 100 with rows of 300 and 700 gives 30 and 70. If the picked total is 0, the
    ''' amount is split evenly, so 100 over two rows gives 50 each. The amount must be set first. On
    ''' an empty grid CurrentRow is Nothing, and the resulting exception goes to Trata_Erros.
    ''' </summary>
    Private Sub dgv_Ordens_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Ordens.DoubleClick
        Try
            If IsNumeric(txt_VlRatear.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlRatear, "Valor a Ratear deve ter um valor.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf CDbl(txt_VlRatear.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlRatear, "Valor a Ratear deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados."
            Application.DoEvents()

            Dim Vl_Item As Double = 0

            ' The picked row takes the session company and branch codes rather than the row's own.
            ' VL_RATEADO starts at 0 until the loop below sets it.
            CnBanco.Execute("INSERT INTO DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS (CD_ENTRADA,   CD_EMPRESA,             CD_FILIAL,          CD_ENTIDADE, DS_ENTIDADE, DT_ENTRADA, VL_TOTAL, " &
                            "    CD_USUARIO,      VL_RATEADO)" &
                            "SELECT                                             CD_ENTRADA, " & Codigo_Empresa & "," & Codigo_Filial & ", CD_ENTIDADE, DS_ENTIDADE, DT_ENTRADA, VL_TOTAL, " &
                            Codigo_Usuario & ", 0 " &
                            "FROM DBO.TMP_RATEIO_CUSTOS_OP WHERE CD_ENTRADA = " & dgv_Ordens.CurrentRow.Cells("CD_ENTRADA").Value)

            CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_CUSTOS_OP WHERE CD_ENTRADA = " & dgv_Ordens.CurrentRow.Cells("CD_ENTRADA").Value)

            ' The picked grid must be reloaded before the loop, because that call recomputes
            ' lbl_VlTotal_Selecionado with the new row included.
            Carrega_Grid_Ordens_Selecionadas()

            Dim I As Integer = 0
            Dim Sql As String = ""

            ' Reads the total and key through the grid columns VL_TOTAL_RATEIO and
            ' CD_ENTRADA_RATEIO, so those designer column names must stay in step with the picked
            ' table's columns.
            For I = 0 To dgv_Ordens_Selecionadas.RowCount - 1
                Vl_Item = 0
                If CDbl(lbl_VlTotal_Selecionado.Text) > 0 Then
                    Vl_Item = CDbl(dgv_Ordens_Selecionadas.Rows(I).Cells("VL_TOTAL_RATEIO").Value) / CDbl(lbl_VlTotal_Selecionado.Text)
                    Vl_Item = CDbl(txt_VlRatear.Text) * Vl_Item
                Else
                    Vl_Item = CDbl(txt_VlRatear.Text) / dgv_Ordens_Selecionadas.Rows.Count
                End If
                ' Replacing the comma with a dot turns a comma-decimal number into SQL numeric
                ' syntax. For example, 33,5 becomes 33.5. The statements are joined by line breaks
                ' and sent as one batch.
                Sql = Sql & "UPDATE DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS SET VL_RATEADO = " & Replace(Vl_Item, ",", ".") & " WHERE " &
                      "CD_ENTRADA = " & dgv_Ordens_Selecionadas.Rows(I).Cells("CD_ENTRADA_RATEIO").Value & vbNewLine
            Next
            ' With no picked rows the batch stays empty and nothing is sent.
            If Trim(Sql) <> "" Then
                CnBanco.Execute(Sql)
            End If

            ' Both grids are reloaded so the new VL_RATEADO values and the shorter available list
            ' are shown.
            Carrega_Grid_Ordens_Selecionadas()
            Carrega_Grid_Ordens()

            Sql = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the double-clicked picked row back to the available table with its stored company and
    ''' branch, then recomputes the shares of the remaining rows the same way. With one row of 700
    ''' left and an amount of 100, that row gets 100. This handler does not re-check the amount box
    ''' before converting it.
    ''' </summary>
    Private Sub dgv_Ordens_Selecionadas_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Ordens_Selecionadas.DoubleClick
        Try
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados."
            Application.DoEvents()

            Dim Vl_Item As Double = 0

            CnBanco.Execute("INSERT INTO DBO.TMP_RATEIO_CUSTOS_OP (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_ENTRADA, VL_TOTAL, " &
                            "CD_USUARIO)" &
                            "SELECT                                CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_ENTRADA, VL_TOTAL, " & Codigo_Usuario &
                            " FROM DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS " &
                            "WHERE CD_ENTRADA = " & dgv_Ordens_Selecionadas.CurrentRow.Cells("CD_ENTRADA_RATEIO").Value)


            CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS WHERE CD_ENTRADA = " & dgv_Ordens_Selecionadas.CurrentRow.Cells("CD_ENTRADA_RATEIO").Value)

            ' This reload refreshes the total label, so the shares below are based only on the
            ' rows still picked.
            Carrega_Grid_Ordens_Selecionadas()

            Dim I As Integer = 0
            Dim Sql As String = ""

            ' When the last row has been removed the loop does not run, and no update is sent.
            For I = 0 To dgv_Ordens_Selecionadas.RowCount - 1
                If CDbl(lbl_VlTotal_Selecionado.Text) > 0 Then
                    Vl_Item = CDbl(dgv_Ordens_Selecionadas.Rows(I).Cells("VL_TOTAL_RATEIO").Value) / CDbl(lbl_VlTotal_Selecionado.Text)
                    Vl_Item = CDbl(txt_VlRatear.Text) * Vl_Item
                Else
                    Vl_Item = CDbl(txt_VlRatear.Text) / dgv_Ordens_Selecionadas.Rows.Count
                End If

                Sql = Sql & "UPDATE DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS SET VL_RATEADO = " & Replace(Vl_Item, ",", ".") & " WHERE " &
                      "CD_ENTRADA = " & dgv_Ordens_Selecionadas.Rows(I).Cells("CD_ENTRADA_RATEIO").Value & vbNewLine

            Next

            If Trim(Sql) <> "" Then
                CnBanco.Execute(Sql)
            End If

            Carrega_Grid_Ordens_Selecionadas()
            Carrega_Grid_Ordens()

            Sql = ""

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks a missing cost item or a missing or non-positive amount with error icons. It stops if
    ''' any field still has an icon. Otherwise it passes each picked row to the service and, where
    ''' the order has a ledger table, also posts it. It finally empties this user's picked table and
    ''' grid.
    ''' </summary>
    Private Sub btn_Ratear_Click(sender As Object, e As EventArgs) Handles btn_Ratear.Click
        Try
            If IsNumeric(txt_Custo_Agregado.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Custo_Agregado, "Custo Agregado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' OrElse skips CDbl when the box is empty, so a blank amount gets the icon instead of
            ' raising a conversion error.
            If String.IsNullOrEmpty(txt_VlRatear.Text) = True OrElse CDbl(txt_VlRatear.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlRatear, "Valor a Ratear é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Realizando Rateio."
            Application.DoEvents()

            Loading_Inicia(False)


            ' Column 0 supplies the entry code and column 6 the value passed to both service
            ' calls, together with the cost item code typed in txt_Custo_Agregado.
            For i As Integer = 0 To dgv_Ordens_Selecionadas.RowCount - 1

                _ordemProducaoServico.RatearCustoAgregadoOrdemProducao(CType(dgv_Ordens_Selecionadas.Rows(i).Cells(0).Value, Integer),
                                                                       CType(dgv_Ordens_Selecionadas.Rows(i).Cells(6).Value, Decimal),
                                                                       CType(txt_Custo_Agregado.Text, Integer))


                ' Busca tabela contábil definida na ordem de produção
                Dim cdTabelaContabil As Integer = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(String.Format("SELECT CD_TABELA_CONTABIL FROM TBL_ORDEM_PRODUCAO WHERE CD_ENTRADA = {0}", dgv_Ordens_Selecionadas.Rows(i).Cells(0).Value))

                ' Posting happens only when the order's CD_TABELA_CONTABIL is greater than 0;
                ' otherwise the row is apportioned without posting.
                If cdTabelaContabil > 0 Then
                    ' Busca um histórico padão no cadastro de contabilização de ordens de produção o qual POSSUA a origem 07-OUTRAS DESPESAS
                    Dim cdHistoricoPadraoEntrada As Integer = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(String.Format("SELECT TOP 1 CD_HISTORICO_PADRAO FROM TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO WHERE CD_TABELA_CONTABIL = {0} AND CD_ORIGEM_CREDITO = 7 AND CD_ORIGEM_DEBITO = 7", cdTabelaContabil))

                    ' Gets the same entry, value and cost item as the apportion call, plus the
                    ' standard history code found above.
                    _ordemProducaoServico.ContabilizarCustoAgregadoOrdemProducao(CType(dgv_Ordens_Selecionadas.Rows(i).Cells(0).Value, Integer),
                                                                                 CType(dgv_Ordens_Selecionadas.Rows(i).Cells(6).Value, Decimal),
                                                                                 CType(txt_Custo_Agregado.Text, Integer), cdHistoricoPadraoEntrada)
                End If

            Next
            ' The picked rows are deleted only after the loop. If a row fails, the catch ends the
            ' loading state and the picked list stays in the database. Rows already passed to the
            ' service are not undone by this form.
            Loading_Fim(False)
            Executar_Consulta("DELETE FROM DBO.TMP_RATEIO_CUSTOS_OP_SELECIONADAS WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
            ' Clearing the dataset and rebinding empties the grid without another query. The total
            ' and count labels keep their last values.
            Ds_Ordens_Selecionadas.Clear()
            Bs_Ordens_Selecionadas.DataSource = Ds_Ordens_Selecionadas
            dgv_Ordens_Selecionadas.DataSource = Bs_Ordens_Selecionadas

            MsgBox("Rateio Finalizado!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
