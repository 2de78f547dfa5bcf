' Handles the department and commitment-note fields of the purchase order form. The department
' code can be typed or picked from a search dialog, and the search path feeds into the same
' validation used when the field loses focus. Validation checks the user's department permissions
' and loads the department with its available balance. Each successful lookup re-evaluates whether
' the permissions button is visible. That button lists, per configured authorization group, who
' authorized the current order or that authorization is pending.
Imports WAppIntegrador
Imports System.ComponentModel
Imports System.Text
Imports APIs
Imports Mivorio.Empresarial.Negocios.Faturamento.Cadastros
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Compras
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.BD.Tabelas

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    Private Sub BtnDepartamento_Click(sender As Object, eventArgs As EventArgs) Handles BtnDepartamento.Click
        Try
            ' Codigo_Pesquisado is zeroed before the dialog opens, so after it closes a value
            ' above zero can only have been set while it was open.
            frm_Nome = Me.Name

            Codigo_Pesquisado = 0

            Dim parametros = New ParametrosPesquisa()
            parametros.tituloFormulario = "Pesquisa Departamento"
            parametros.AdicionarColunaGrid("Código", "CD_DEPARTAMENTO", False, 80, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição", "DS_DEPARTAMENTO", True, 250, True, True, DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_DEPARTAMENTOS"

            ' Users with at least one permission row only see their allowed departments; users
            ' with none see every department.
            If Busca_Count("TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES", "CD_CODUSUARIO = " & Codigo_Usuario & " ") > 0 Then
                parametros.sqlPesquisa = $"SELECT TBL_DEPARTAMENTOS.* FROM TBL_DEPARTAMENTOS JOIN TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES ON TBL_DEPARTAMENTOS.CD_DEPARTAMENTO = TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES.CD_DEPARTAMENTO WHERE CD_CODUSUARIO = {Codigo_Usuario}"
            Else
                parametros.sqlPesquisa = "SELECT * FROM TBL_DEPARTAMENTOS "
            End If


            Dim pesquisa As frmPesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(parametros, 0)
            pesquisa.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                txt_Departamento.Text = Codigo_Pesquisado

                ' Runs the same validation as manual typing, so the label, balance and permissions
                ' button update immediately. A fresh CancelEventArgs is passed, so a cancel set
                ' there does not hold focus.
                TxtDepartamento_Validating(sender, New CancelEventArgs())
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub TxtDepartamento_Validating(sender As Object, cancelEvent As CancelEventArgs) Handles txt_Departamento.Validating
        Try

            ' An empty field clears the label and hides the button. Execution continues, but
            ' IsNumeric fails on empty text, so no lookup follows.
            If String.IsNullOrEmpty(txt_Departamento.Text) Then
                lbl_Departamento.Text = String.Empty
                ValidarBotaoPermissoesDepartamento(False)
            End If

            ' When the text equals txt_DescCampo, validation stops before any lookup.
            If txt_Departamento.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Departamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."

                Dim codigoDepartamento As Integer = Convert.ToInt32(txt_Departamento.Text)

                ' The allow-list is only enforced for users who have permission rows. For example,
                ' a user limited to departments 3 and 7 who types 5 gets the error, and focus
                ' stays in the field.
                If Busca_Count("TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES", "CD_CODUSUARIO = " & Codigo_Usuario & " ") > 0 Then
                    If Busca_Count("TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES", "CD_CODUSUARIO = " & Codigo_Usuario & " AND CD_DEPARTAMENTO = " & codigoDepartamento.ToString(Globalization.CultureInfo.InvariantCulture) & "") < 1 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Departamento não permitido ao Usuário.", ErrorIconAlignment.MiddleLeft)

                        cancelEvent.Cancel = True
                        Exit Sub
                    End If
                End If

                ' A result of Nothing means no department was found; it is reported as an error
                ' and focus is kept.
                Dim dadosDepartamento = _departamentoServico.BuscarDepartamentoSaldoDisponivelPorId(codigoDepartamento)

                If dadosDepartamento IsNot Nothing Then
                    lbl_Departamento.Text = $"{dadosDepartamento.DescricaoDepartamento}"
                    ' The balance suffix appears only when the department has a positive balance,
                    ' and it shows the available value rather than the balance itself.
                    If dadosDepartamento.ValorSaldoDepartamento > 0 Then
                        lbl_Departamento.Text &= $" - Saldo Disponível ({FormatNumber(dadosDepartamento.ValorDisponivel, Funcoes.ObterNumeroCasasDecimaisValorUnitario)})"
                    End If
                    ValidarBotaoPermissoesDepartamento(True)
                    ' An empty message clears any error icon left by an earlier failed validation.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum departamento encontrado.", ErrorIconAlignment.MiddleLeft)
                    cancelEvent.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub TxtDepartamento_GotFocus(sender As Object, eventArgs As EventArgs) Handles txt_Departamento.GotFocus
        ' Shows the hint text while the field has focus; the LostFocus handler reverses this.
        ComFocus(Me, txt_Departamento, "Código do departamento.", 1)
    End Sub

    Private Sub TxtDepartamento_LostFocus(sender As Object, eventArgs As EventArgs) Handles txt_Departamento.LostFocus
        SemFocus(Me, txt_Departamento, 1)
    End Sub

    Private Sub TxtDepartamento_KeyPress(sender As Object, keyPressEvent As KeyPressEventArgs) Handles txt_Departamento.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code.
        keyPressEvent.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(keyPressEvent.KeyChar)))
    End Sub

    Private Sub TxtDepartamento_KeyDown(sender As Object, keyEvent As KeyEventArgs) Handles txt_Departamento.KeyDown
        Try

            ' The search key configured in Cd_Campo_Pesq opens the same search as the button.
            If keyEvent.KeyCode = Cd_Campo_Pesq Then
                BtnDepartamento_Click(sender, keyEvent)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub ValidarBotaoPermissoesDepartamento(habilitar As Boolean)
        ' The button is visible only when a code is present and that department's balance is above
        ' zero; otherwise the habilitar argument is ignored. OrElse keeps Convert.ToInt32 from
        ' running on empty text.
        Me.BtnPermissaoDepartamento.Visible = If(String.IsNullOrEmpty(txt_Departamento.Text) OrElse
                                                 _departamentoServico.BuscarDepartamentoSaldoDisponivelPorId(Convert.ToInt32(txt_Departamento.Text)).ValorSaldoDepartamento <= 0, False, habilitar)
    End Sub

    Private Sub BtnPermissaoDepartamento_Click(sender As Object, eventArgs As EventArgs) Handles BtnPermissaoDepartamento.Click
        Try
            Dim sb As New StringBuilder()
            Dim configuracao = _compraConfiguracaoServico.BuscarConfiguracaoCompras()
            ' Authorization groups come from the purchasing configuration. With none configured,
            ' only a notice is shown.
            Dim gruposAtendentes = _compraConfiguracaoServico.BuscarListaPermissaoGrupo(configuracao.CodigoConfiguracao)

            If gruposAtendentes.Count > 0 Then
#Region "Resgata o destinatário"

                Dim gruposAutorizados = New List(Of OrdemCompraPermissaoDepartamento)()
                Dim gruposNaoAutorizados = gruposAtendentes

                ' An order without a code in lbl_Cod has no recorded authorizations, so every
                ' configured group ends up listed as pending.
                If Not String.IsNullOrEmpty(Me.lbl_Cod.Text) Then
                    gruposAutorizados = _ordemCompraServico.BuscarListaRegistrosPermissaoDepartamento(CInt(Me.lbl_Cod.Text))
                End If

                ' Each authorization record is matched to its group by code, and the authorizing
                ' user's name is printed. The group is then removed, so the pending list below
                ' holds only unmatched groups.
                For Each grupoAutorizado In gruposAutorizados
                    For Each grupoNaoAutorizado In gruposAtendentes
                        If grupoAutorizado.CodigoGrupoAutorizacao = grupoNaoAutorizado.CodigoGrupo Then
                            sb.AppendLine($"{grupoNaoAutorizado.DescricaoGrupo}: {_buscarUsuarioServico.BuscarUsuarioId(grupoAutorizado.CodigoUsuarioAutorizacao).NomeUsuario}")
                            gruposNaoAutorizados.Remove(grupoNaoAutorizado)
                            ' Leaving the inner loop right after Remove ends the search at the
                            ' first matching group.
                            Exit For
                        End If
                    Next
                Next

                ' A blank line separates the authorized entries from the pending ones.
                sb.AppendLine("")

                For Each grupoNaoAutorizado In gruposNaoAutorizados
                    sb.AppendLine($"{grupoNaoAutorizado.DescricaoGrupo}: Autorização Pendente.")
                Next
#End Region
            Else
                sb.AppendLine("Nenhum grupo de usuário configurado para autorização.")
            End If

            MsgBox(sb.ToString, MsgBoxStyle.OkOnly, "Autorizações de grupos")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txtNotaEmpenho_Validating(sender As Object, e As CancelEventArgs) Handles txt_NotaEmpenho.Validating
        ' More than 20 characters only shows the error icon. The event is not cancelled, so the
        ' user can still leave the field.
        If txt_NotaEmpenho.Text.Length > 20 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_NotaEmpenho, "Número informado não deve ser maior que 20 caracteres", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_NotaEmpenho, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_NotaEmpenho_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NotaEmpenho.KeyPress
        ' Uses the same character filter as the department code field.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
