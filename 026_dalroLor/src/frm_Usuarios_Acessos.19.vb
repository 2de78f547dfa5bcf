' Manages two per-user access lists on this form: CRM e-mail accounts, stored directly through
' ADODB in TBL_USUARIOS_ACESSOS_CONTAS_CRM, and warehouses, stored through
' _buscaAlmoxarifadoServico. Every insert and delete is tied to the user code shown in
' frm_Usuarios.lbl_Cod. After each change the matching grid is reloaded. For warehouses, the
' search dialog or typed code fills txtAlmoxarifado, then validation or BuscarNome puts the
' description in lblAlmoxarifado, and the add button builds the access record from both.
' Exceptions are passed to Trata_Erros with the handler's name appended.
Imports System.ComponentModel
Imports System.Globalization
Imports ADODB
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Estoque
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Estoque.Almoxarifado

Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a numeric code is accepted; any other text makes the click do nothing, with no message.
    ''' </summary>
    Private Sub btn_Adicionar_Email_CRM_Click(sender As Object, e As EventArgs) Handles btn_Adicionar_Email_CRM.Click

        Try
            If IsNumeric(txt_Email_CRM.Text) Then
                ' The code is formatted with InvariantCulture so the SQL always gets a dot as the
                ' decimal separator, e.g. 12.5 becomes "12.5" and not "12,5" under a comma
                ' culture.
                Dim codigoConta As Double = CDbl(txt_Email_CRM.Text)
                ' The duplicate check counts existing rows for this account and this user in the
                ' database, so the same account can still be given to other users.
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTAS_CRM", "CD_CONTA = " & codigoConta.ToString(CultureInfo.InvariantCulture) & " AND CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text) > 0 Then
                    MsgBox("Já Existe uma Conta Email CRM Configurada com o Código Atual.", vbExclamation, My.Application.Info.Title)
                Else

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Conta Email CRM."
                    ' DoEvents lets the status bar repaint before the insert blocks the UI thread.
                    Application.DoEvents()

                    Dim cmdInsert As New ADODB.Command
                    cmdInsert.ActiveConnection = CnBanco
                    ' Account code and description go in as ? parameters, in the same order they
                    ' are appended below; the user code is joined into the SQL text.
                    cmdInsert.CommandText = "INSERT INTO " &
                                    "DBO.TBL_USUARIOS_ACESSOS_CONTAS_CRM ( " &
                                    "   CD_USUARIO, " &
                                    "                       CD_CONTA, " &
                                    "                      DS_CONTA)" &
                                    "VALUES " &
                                    "                                         (" & frm_Usuarios.lbl_Cod.Text & ", " &
                                    "?, " &
                                    "?)"
                    cmdInsert.Parameters.Append(cmdInsert.CreateParameter("CD_CONTA", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, , codigoConta))
                    ' Math.Max keeps the parameter size at least 1, so an empty label still gets a
                    ' positive length.
                    cmdInsert.Parameters.Append(cmdInsert.CreateParameter("DS_CONTA", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, lbl_Email_CRM.Text.Length), lbl_Email_CRM.Text))
                    cmdInsert.Execute()

                    ' Reloading the grid shows the new row.
                    Carrega_Grid_Email_CRM()
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clicks in any column other than X_EXCLUIR_CRM are ignored; the account code and name come
    ''' from the grid's current row.
    ''' </summary>
    Private Sub dgv_CRM_Email_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_CRM_Email.CellContentClick

        Try
            If dgv_CRM_Email.Columns(e.ColumnIndex).Name = "X_EXCLUIR_CRM" Then
                If MsgBox("CONFIRMA REMOVER ACESSO A CONTA " & dgv_CRM_Email.CurrentRow.Cells("DS_CONTA_CRM").Value & " ?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Acesso a Conta Email CRM."
                    Application.DoEvents()

                    ' The delete is limited to this account and this user, so other users keep
                    ' their access to the same account.
                    CnBanco.Execute("DELETE FROM " &
                                    "DBO.TBL_USUARIOS_ACESSOS_CONTAS_CRM " &
                                    "WHERE " &
                                    "CD_CONTA = " & dgv_CRM_Email.CurrentRow.Cells("CD_CONTA_CRM").Value &
                                    " AND CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text)

                    Carrega_Grid_Email_CRM()

                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the CRM handler, the duplicate check here runs against the in-memory _almoxarifados
    ''' list, not a database count.
    ''' </summary>
    Private Sub btnAdicionarAlmoxarifado_Click(sender As Object, e As EventArgs) Handles btnAdicionarAlmoxarifado.Click
        Try
            If IsNumeric(txtAlmoxarifado.Text) Then
                If _almoxarifados.FindAll(Function(x) x.CodigoAlmoxarifado = txtAlmoxarifado.Text AndAlso x.CodigoUsuario = frm_Usuarios.lbl_Cod.Text).Count > 0 Then
                    MsgBox("Já Existe um Almoxarifado com o Código Atual.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                Dim Almoxarifado As New AcessosAlmoxarifado

                Almoxarifado.CodigoAlmoxarifado = txtAlmoxarifado.Text
                Almoxarifado.CodigoUsuario = frm_Usuarios.lbl_Cod.Text
                ' The description is whatever the last validation or search lookup placed in the
                ' label.
                Almoxarifado.DescricaoAlmoxarifado = lblAlmoxarifado.Text
                _buscaAlmoxarifadoServico.InserirAlmoxarifadoAcesso(Almoxarifado)
                Call CarregarGridAlmoxarifado()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a name label from a typed code. A code list separated by semicolons, as a multiple
    ''' selection produces, skips the lookup and shows "SELEÇÃO MULTIPLA" instead.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, ByVal nomeTabela As String, ByVal campoPesquisa As String, ByVal campoPesquisaNome As String, Optional filtroAdicional As String = "")

        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
            Exit Sub
        End If

        ' When the secondary lookup returns True, the error icon on the code box is cleared.
        If BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisa, campoPesquisaNome, "", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    Private Sub txtAlmoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txtAlmoxarifado.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, all checks are skipped by jumping to
            ' Proximo.
            If txtAlmoxarifado.Text = Variaveis.txt_DescCampo Then GoTo Proximo

            If IsNumeric(txtAlmoxarifado.Text) Then

                Dim Almoxarifado As MaterialAlmoxarifado = _buscaAlmoxarifadoServico.BuscarAlmoxarifado(txtAlmoxarifado.Text)

                If Almoxarifado Is Nothing Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "Nenhuma Almoxarifado com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the event keeps focus in the box until a code that exists is
                    ' entered.
                    e.Cancel = True
                Else
                    lblAlmoxarifado.Text = Almoxarifado.DescricaoAlmoxarifado
                    Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                ' Non-numeric text clears the description and shows the error, but does not
                ' cancel, so focus can still leave.
                lblAlmoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
Proximo:
    End Sub

    Private Sub grdAlmoxarifado_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdAlmoxarifado.CellContentClick
        If grdAlmoxarifado.Columns(e.ColumnIndex).Name = "X_EXCLUIR_ALMOXARIFADO" Then
            ' Answering No leaves the row untouched; other columns do nothing.
            If MsgBox("CONFIRMA REMOVER ACESSO AO ALMOXARIFADO " & grdAlmoxarifado.CurrentRow.Cells("DescricaoAlmoxarifado").Value & " ?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Dim Almoxarifado As New AcessosAlmoxarifado
            ' The record to delete is built from the current row's cells plus the user code, and
            ' the service receives the same shape used when inserting.
            Almoxarifado.CodigoAlmoxarifado = grdAlmoxarifado.CurrentRow.Cells("CodigoAlmoxarifado").Value
            Almoxarifado.CodigoUsuario = frm_Usuarios.lbl_Cod.Text
            Almoxarifado.DescricaoAlmoxarifado = grdAlmoxarifado.CurrentRow.Cells("DescricaoAlmoxarifado").Value
            _buscaAlmoxarifadoServico.DeletarAlmoxarifadoAcesso(Almoxarifado)
            Call CarregarGridAlmoxarifado()
        End If
    End Sub

    ''' <summary>
    ''' The search dialog runs modally and hands its result back through the shared Variaveis
    ''' fields, which are read after ShowDialog returns.
    ''' </summary>
    Private Sub btnPesquisaAlmoxarifado_Click(sender As Object, e As EventArgs) Handles btnPesquisaAlmoxarifado.Click
        Try
            ' Setting frm_Nome and resetting Codigo_Pesquisado before opening the dialog gives it
            ' a fresh context for this form.
            Variaveis.frm_Nome = Me.Name
            Variaveis.Codigo_Pesquisado = 0

            Dim param As New ParametrosPesquisa
            param.tituloFormulario = "Pesquisa de Vendedores"
            ' Codes and descriptions are shown at widths 300 and 1400.
            param.AdicionarColunaGrid("Codigo Almoxarifado", "CD_ALMOXARIFADO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            param.AdicionarColunaGrid("Descrição Almoxarifado", "DS_ALMOXARIFADO", False, 1400, True, True, DataGridViewContentAlignment.NotSet)
            param.tabelaPesquisa = "TBL_MATERIAIS_ALMOXARIFADO"
            param.sqlPesquisa = "SELECT CD_ALMOXARIFADO, DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO"
            Dim pesquisa As New frmPesquisaPadraoPraticagem(param, 0)
            pesquisa.ShowDialog()


            ' Nothing means the dialog closed without a selection, so the text box is left as it
            ' was.
            If Variaveis.codigos_Pesquisados = Nothing Then Exit Sub

            txtAlmoxarifado.Text = Variaveis.codigos_Pesquisados
            ' An empty result still clears the text box but skips the name lookup.
            If Variaveis.codigos_Pesquisados.Length > 0 Then
                BuscarNome(txtAlmoxarifado, lblAlmoxarifado, "TBL_MATERIAIS_ALMOXARIFADO", "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
