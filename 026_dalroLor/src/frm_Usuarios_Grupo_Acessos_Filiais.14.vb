' Manages a user group's access settings on this form. It removes company and checking-account
' links, adds checking accounts, formats limit fields for write-offs and discounts, and filters
' the per-module permission grids. Every database change is built as SQL text and run on the
' shared CnBanco connection, with the group key read from lbl_Cod on frm_Usuarios_Grupo, so that
' form must already hold the selected group. After each insert or delete the matching grid is
' reloaded through Carrega_Grid_Empresa or Carrega_Grid_Conta_Corrente. The search box and the
' search button both use Localizar_Grid, which picks the dataset and grid from the caption of the
' selected tab.
Imports System.ComponentModel
Imports System.Net.Mail
Imports ADODB
Imports Mivorio.Empresarial.IntegracaoBigData
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports MRG.Controls.UI
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.IntegracaoNps
Imports Newtonsoft.Json

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes one company from the group's access list when the delete button column is clicked;
    ''' clicks on any other column do nothing. The row acted on is the grid's CurrentRow: column 0
    ''' feeds the confirmation text, while the CD_EMPRESA cell supplies the key for the DELETE.
    ''' </summary>
    Private Sub dgv_Empresas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Empresas.CellContentClick
        Try

            If dgv_Empresas.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_EMPRESA" Then

                ' Answering No leaves both the table and the grid untouched.
                If MsgBox("Confirma Remover Acesso a Empresa " & dgv_Empresas.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' The status text is set and DoEvents lets the window repaint it before the
                ' blocking Execute call runs.
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Acesso para Empresa."
                Application.DoEvents()

                Dim Addo As ADODB.Connection = CnBanco

                ' Both values are concatenated as bare numbers without quotes, so CD_EMPRESA and
                ' lbl_Cod must hold numeric text; for example, company 3 in group 12 gives WHERE
                ' CD_EMPRESA = 3 AND CD_GRUPO = 12.
                Addo.Execute("DELETE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS " & _
                  "WHERE CD_EMPRESA = " & dgv_Empresas.CurrentRow.Cells("CD_EMPRESA").Value & " AND " & _
                  "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text)

                ' Reloads the grid so the removed row disappears; if Execute throws, this step is
                ' skipped and the error goes to Trata_Erros instead.
                Carrega_Grid_Empresa()

            End If

        Catch ex As Exception
            ' The message is the exception text plus the name of the running method, found by
            ' reflection, so the report names the handler that failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The focus handlers pass a hint text to ComFocus on entry and call SemFocus for the same box
    ''' on exit.
    ''' </summary>
    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus

        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub
    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub
    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try

            ' The key held in Cd_Campo_Pesq acts as a shortcut that opens the same account search
            ' as the button handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' The typed character is replaced by whatever code Numeros returns for it, so that helper
        ' alone decides which keys reach the box.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Checks the account code as focus leaves and fills lbl_Conta_Corrente with its description,
    ''' which btn_Adiciona_Conta_Corrente_Click later stores. Only a numeric code with no matching
    ''' row sets e.Cancel and keeps focus in the box; an empty or non-numeric entry shows the error
    ''' icon but lets focus move on.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try

            Dim Rst As ADODB.Recordset
            Dim Sql As String

            If txt_Conta_Corrente.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                ' When the text equals txt_DescCampo, nothing is checked and any earlier error
                ' icon stays as it is.
                If txt_Conta_Corrente.Text = txt_DescCampo Then

                Else

                    If IsNumeric(txt_Conta_Corrente.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                        Application.DoEvents()

                        Rst = New ADODB.Recordset

                        With Rst

                            .ActiveConnection = CnBanco
                            ' A client-side cursor is used so that RecordCount reports the real
                            ' number of rows, instead of the -1 an ADO server cursor can return.
                            .CursorLocation = CursorLocationEnum.adUseClient

                            Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"
                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                            Sql = ""

                            ' Zero rows means the code is unknown. For example, typing 999 when no
                            ' such account exists shows the message and blocks leaving the field.
                            If .RecordCount = 0 Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                                e.Cancel = True
                            Else
                                Me.lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                                ' Passing an empty message clears the error icon set by an earlier
                                ' failed check.
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                            End If

                            ' The recordset is closed only on the normal path; an exception jumps
                            ' to the Catch and skips this step.
                            .Close()
                            Rst = Nothing

                        End With

                    Else
                        ' Clearing the label means it no longer shows the name of a previously
                        ' found account.
                        Me.lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the checking-account search form. This handler has no Handles clause and is reached
    ''' through the KeyDown shortcut above.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs)
        Try

            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Links the typed account to the group. A non-numeric code exits silently. An account and
    ''' group pair already counted by Busca_Count is refused with a message, so the table keeps one
    ''' row per account and group.
    ''' </summary>
    Private Sub btn_Adiciona_Conta_Corrente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Adiciona_Conta_Corrente.Click
        Try

            Dim Addo As ADODB.Connection

            If IsNumeric(txt_Conta_Corrente.Text) = False Then Exit Sub

            If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text) > 0 Then
                MsgBox("Já Existe uma Conta Corrente Configurada com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Conta Corrente."
            Application.DoEvents()

            Addo = CnBanco

            ' The description comes from lbl_Conta_Corrente as filled by the Validating handler.
            ' Single quotes are doubled so the text stays one SQL literal; for example, D'Ouro is
            ' written as 'D''Ouro'.
            Addo.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE (" & _
                         "    CD_GRUPO, " & _
                         "    CD_CONTA_CORRENTE, " & _
                         "    DS_CONTA_CORRENTE" & _
                         ")" & _
                         "VALUES " & _
                         "                                                   (" & frm_Usuarios_Grupo.lbl_Cod.Text & ", " & _
                         txt_Conta_Corrente.Text & ", " & _
                         "'" & Replace(lbl_Conta_Corrente.Text, "'", "''") & "')")

            ' Reloads the account grid so the new link shows at once.
            Carrega_Grid_Conta_Corrente()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Removes a checking account from the group after confirmation. Unlike the company grid, cell
    ''' 0 of CurrentRow gives both the confirmation text and the CD_CONTA_CORRENTE key, so the
    ''' account code must stay in the first column.
    ''' </summary>
    Private Sub dgv_Conta_Corrente_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Conta_Corrente.CellContentClick
        Try

            If dgv_Conta_Corrente.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_CONTA_CORRENTE" Then

                If MsgBox("Confirma Remover Conta Corrente " & dgv_Conta_Corrente.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Conta Corrente."
                Application.DoEvents()

                Dim Addo As ADODB.Connection = CnBanco

                Addo.Execute("DELETE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " & _
                  "WHERE CD_CONTA_CORRENTE = " & dgv_Conta_Corrente.CurrentRow.Cells(0).Value & " AND " & _
                  "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text)

                Carrega_Grid_Conta_Corrente()

            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCP.GotFocus
        Call ComFocus(Me, txt_VlMaximo_BaixaCP, "Valor Máximo Baixa Contas a Pagar.", 0)
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMaximo_BaixaCP.KeyPress
        ' NumerosD receives the typed code and the current text of the focused control, which
        ' during this event is this box, so it can judge the key against what is already typed.
        ' Its return code replaces the key.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCP.LostFocus
        Call SemFocus(Me, txt_VlMaximo_BaixaCP, 1)
    End Sub

    ''' <summary>
    ''' Formata_Campos runs every time focus leaves the field, and e.Cancel is never set, so these
    ''' limit fields never hold focus.
    ''' </summary>
    Private Sub txt_VlMaximo_BaixaCP_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlMaximo_BaixaCP.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCR.GotFocus
        Call ComFocus(Me, txt_VlMaximo_BaixaCR, "Valor Máximo Baixa Contas a Receber.", 0)
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMaximo_BaixaCR.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCR.LostFocus
        Call SemFocus(Me, txt_VlMaximo_BaixaCR, 1)
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlMaximo_BaixaCR.Validating
        Formata_Campos()
    End Sub
    Private Sub txt_PrMaximo_Desconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto.GotFocus
        Call ComFocus(Me, txt_PrMaximo_Desconto, "Percentual Máximo de Descontos nas Baixas.", 0)
    End Sub

    Private Sub txt_PrMaximo_Desconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMaximo_Desconto.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMaximo_Desconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto.LostFocus
        Call SemFocus(Me, txt_PrMaximo_Desconto, 1)
    End Sub

    Private Sub txt_PrMaximo_Desconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMaximo_Desconto.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_VlMaximo_Desconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_Desconto.GotFocus
        Call ComFocus(Me, txt_VlMaximo_Desconto, "Percentual Máximo de Descontos nas Baixas.", 0)
    End Sub

    Private Sub txt_VlMaximo_Desconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMaximo_Desconto.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMaximo_Desconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_Desconto.LostFocus
        Call SemFocus(Me, txt_VlMaximo_Desconto, 1)
    End Sub
    Private Sub txt_VlMaximo_Desconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlMaximo_Desconto.Validating
        Formata_Campos()
    End Sub
    ''' <summary>
    ''' Filters the permission grid of the selected tab by form description. Each case wraps the
    ''' first table of that module's dataset in a new DataView and binds it as the grid's source, so
    ''' a filter never stacks on the previous search.
    ''' </summary>
    Private Sub Localizar_Grid()

        Try

            Dim DsFat As DataView

            ' Matching is on the visible tab caption, so renaming a tab makes its grid stop
            ' filtering; captions not listed here fall through with no change.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda"

                    DsFat = New DataView(Ds_Ajuda.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        ' The typed text goes through Escapa_Filtro before being placed inside
                        ' LIKE. Searching for Nota gives DS_FORMULARIO LIKE '%Nota%', which
                        ' matches any description containing that text.
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        ' A blank search still applies a filter: rows whose DS_FORMULARIO is an
                        ' empty string are hidden rather than every row being shown.
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Faturamento.DataSource = DsFat
                Case "Faturamento"

                    DsFat = New DataView(Ds_Faturamento.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Faturamento.DataSource = DsFat

                Case "Financeiro"

                    DsFat = New DataView(Ds_Financeiro.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Financeiro.DataSource = DsFat
                Case "Estoque"

                    DsFat = New DataView(Ds_Estoque.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Estoque.DataSource = DsFat
                Case "Compras"

                    DsFat = New DataView(Ds_Compras.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Compras.DataSource = DsFat
                Case "Gerenciador Empresa"

                    DsFat = New DataView(Ds_Gerenciador.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Gerenciador.DataSource = DsFat
                Case "Contabilidade"

                    DsFat = New DataView(Ds_Contabilidade.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Contabilidade.DataSource = DsFat
                Case "NF-e"

                    DsFat = New DataView(Ds_NFE.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_NFE.DataSource = DsFat
                Case "Administração"

                    DsFat = New DataView(Ds_Administracao.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Administracao.DataSource = DsFat
                Case "CT-e"

                    DsFat = New DataView(Ds_CTE.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_CTE.DataSource = DsFat
                Case "Cereais"

                    DsFat = New DataView(Ds_Agricola.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Agricola.DataSource = DsFat
                Case "Arquivos"

                    DsFat = New DataView(Ds_Exportacao.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        DsFat.RowFilter = ("DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'")
                    Else
                        DsFat.RowFilter = ("DS_FORMULARIO <> ''")
                    End If

                    dgv_Acessos_Exportacao.DataSource = DsFat
                ' These tabs have no permission dataset here, so searching on them leaves their
                ' grids unchanged.
                Case "Natureza Estoque", "Empresas", "Filiais", "Contas Correntes"

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same filter that typing in the search box triggers.
    ''' </summary>
    Private Sub btn_Localizar_Texto_Click(sender As Object, e As EventArgs) Handles btn_Localizar_Texto.Click
        Call Localizar_Grid()
    End Sub

    ''' <summary>
    ''' The search box uses the ToolStrip variants of the focus helpers.
    ''' </summary>
    Private Sub txt_Localizar_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizar_Texto.GotFocus

        Call ComFocus_ToolStrip(Me, txt_Localizar_Texto, "Digite o Texto a Localizar.", 1)
    End Sub

    Private Sub txt_Localizar_Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizar_Texto.LostFocus

        Call SemFocus_ToolStrip(Me, txt_Localizar_Texto, 1)
    End Sub

    Private Sub txt_Localizar_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Localizar_Texto.KeyPress
        ' The filter is posted with BeginInvoke so it runs after the key press has been applied to
        ' the text. Called directly, it would read the text without the new character. For
        ' example, with Not in the box and a typed a, the deferred call filters on Nota.
        Me.BeginInvoke(New MethodInvoker(AddressOf Localizar_Grid))
    End Sub

End Class
