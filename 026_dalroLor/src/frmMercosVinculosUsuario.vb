' Shows a user's Mercos mobile links together with every other user linked to the same mobile ID
' in the same company and branch, and flags any inconsistency. The caller sets
' codigoUsuarioVinculo and nomeUsuarioVinculo before showing the form, and the Shown handler then
' loads the data. CarregarVinculos fetches the user's links and expands each one into all links
' sharing its company, branch and mobile ID. It binds the rows to the grid, then highlights rows
' and writes the warning and instruction labels from the same list.
Imports Ninject
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio

Public Class frmMercosVinculosUsuario
    ''' <summary>
    ''' Must be set before the form is shown; it drives the query and decides which rows count as
    ''' other users.
    ''' </summary>
    Public codigoUsuarioVinculo As Integer
    Public nomeUsuarioVinculo As String = String.Empty

#Region "Eventos"

    Private Sub frmMercosVinculosUsuario_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Turning this off keeps only the grid's predefined columns, which bind to the
            ' VinculoMobileLinha property names.
            dgv_Vinculos.AutoGenerateColumns = False
            btn_Fechar.Image = frm_Principal.img_Menus.Images(9)

            lbl_Usuario.Text = $"Usuário {codigoUsuarioVinculo} - {nomeUsuarioVinculo}          Filial em uso: Empresa {Codigo_Empresa} / Filial {Codigo_Filial}"

            CarregarVinculos()
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Fechar_Click(sender As Object, e As EventArgs) Handles btn_Fechar.Click
        Close()
    End Sub

    Private Sub frmMercosVinculosUsuario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' 27 is the Escape character, so Escape closes the form like the close button.
        If Asc(e.KeyChar) = 27 Then
            Close()
        End If
    End Sub

#End Region

#Region "Métodos"

    Private Sub CarregarVinculos()
        Dim servico As New Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa.BuscarUsuarioServico(IoC.Kernel.Get(Of BancoContexto)())
        Dim vinculos = servico.BuscarVinculosMobileUsuario(codigoUsuarioVinculo)
        Dim linhas As New List(Of VinculoMobileLinha)()

        ' Sorting by company, branch and mobile ID fixes the row order. Each inner lookup adds
        ' every link that shares that combination, so other users sharing an ID appear in the same
        ' block.
        For Each vinculo In vinculos.OrderBy(Function(x) x.CodigoEmpresa).ThenBy(Function(x) x.CodigoFilial).ThenBy(Function(x) x.CodigoMobileApi)
            For Each vinculoMobile In servico.BuscarVinculosMobileIdMobileFilial(vinculo.CodigoEmpresa,
                                                                                 vinculo.CodigoFilial,
                                                                                 vinculo.CodigoMobileApi)
                linhas.Add(MontarLinha(vinculoMobile))
            Next
        Next

        ' Binding the list directly keeps grid row index equal to list index, which
        ' DestacarOutrosUsuarios relies on.
        dgv_Vinculos.DataSource = linhas
        DestacarOutrosUsuarios(linhas)
        ExibirResumo(vinculos, linhas)
    End Sub

    Private Function MontarLinha(vinculo As Mivorio.Empresarial.BD.Tabelas.MercosMobile.UsuarioMobile) As VinculoMobileLinha
        Return New VinculoMobileLinha() With {
            .ID_MOBILE = vinculo.CodigoMobileApi,
            .CODIGO_USUARIO = vinculo.CodigoUsuario,
            .NOME_USUARIO = vinculo.NomeUsuario,
            .FILIAL = $"{vinculo.CodigoEmpresa} / {vinculo.CodigoFilial}",
            .DATA_VINCULO = vinculo.DataIntegracao.ToString("dd/MM/yyyy HH:mm")
        }
    End Function

    Private Sub DestacarOutrosUsuarios(linhas As List(Of VinculoMobileLinha))
        For Each linha As DataGridViewRow In dgv_Vinculos.Rows
            ' Looks up the bound item by row index. Reordering the grid before this runs would
            ' colour the wrong rows.
            If linhas(linha.Index).CODIGO_USUARIO <> codigoUsuarioVinculo Then
                linha.DefaultCellStyle.BackColor = Color.MistyRose
                linha.DefaultCellStyle.ForeColor = Color.Maroon
            End If
        Next
    End Sub

    Private Sub ExibirResumo(vinculosUsuario As List(Of Mivorio.Empresarial.BD.Tabelas.MercosMobile.UsuarioMobile),
                             linhas As List(Of VinculoMobileLinha))

        ' Counts company/branch pairs holding more than one of the user's links. For example, IDs
        ' 10 and 11 at 1/1 plus one ID at 1/2 form one pair with two links, giving 1.
        Dim filiaisDuplicadas = vinculosUsuario.
            GroupBy(Function(x) New With {Key x.CodigoEmpresa, Key x.CodigoFilial}).
            Where(Function(x) x.Count() > 1).Count()

        ' Distinct codes, so a user who shares two IDs with this user is counted once.
        Dim outrosUsuarios = (From x In linhas Where x.CODIGO_USUARIO <> codigoUsuarioVinculo Select x.CODIGO_USUARIO).Distinct().Count()
        lbl_Aviso.Visible = filiaisDuplicadas > 0 OrElse outrosUsuarios > 0

        If filiaisDuplicadas > 0 AndAlso outrosUsuarios > 0 Then
            lbl_Aviso.Text = $"Este usuário possui mais de um ID Mobile ativo em {filiaisDuplicadas} filial(is) e o ID Mobile dele também está vinculado a {outrosUsuarios} outro(s) usuário(s), destacados em vermelho. Deveria haver um único vínculo por usuário e por ID Mobile em cada filial."
        ElseIf filiaisDuplicadas > 0 Then
            lbl_Aviso.Text = $"Este usuário possui mais de um ID Mobile ativo em {filiaisDuplicadas} filial(is). Deveria possuir apenas um por filial."
        ElseIf outrosUsuarios > 0 Then
            lbl_Aviso.Text = $"O ID Mobile deste usuário também está vinculado a {outrosUsuarios} outro(s) usuário(s), destacados em vermelho."
        End If

        ' With no links, both counts are zero and the warning stays hidden. This message takes
        ' precedence.
        If vinculosUsuario.Count = 0 Then
            lbl_Instrucao.Text = "Este usuário não possui vínculo Mercos ativo."
            Return
        ElseIf lbl_Aviso.Visible Then
            lbl_Instrucao.Text = "Para corrigir, abra o usuário que não deve manter o vínculo, na filial correspondente, e utilize Opções... > Desvincular vendedor Mercos."
        Else
            lbl_Instrucao.Text = $"Vínculo consistente: {vinculosUsuario.Count} filial(is) com um único usuário por ID Mobile."
        End If
    End Sub

#End Region

End Class
