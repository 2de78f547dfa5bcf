''' <summary>
''' The maintenance orders of the pilot boats (TBL_PRATICAGEM_MANUTENCAO_ORDEM), as
''' frmPraticagemManutencaoOrdemGeracao creates them from the maintenance plan: the boat, the plan,
''' the hour meter, the instructions and the start and end dates, with the order's services
''' (TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO) below, edited in frmPraticagemManutencaoOrdemServico. The generation and execution screens open it
''' on an order (Codigo_Pesquisado with SelecionouRegistroPesquisa set), the menu on none.
''' </summary>
Public Class frmPraticagemManutencaoOrdem
    Inherits Cadastro_Tabela

    Friend WithEvents txtLancha As New TextBox With {.Name = "txtLancha", .Width = 90}
    Friend WithEvents lblLancha As New Label With {.Name = "lblLancha", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}
    Friend WithEvents txtPlano As New TextBox With {.Name = "txtPlano", .Width = 90}
    Friend WithEvents txtHorimetro As New TextBox With {.Name = "txtHorimetro", .Width = 110}
    Friend WithEvents txtDataInicio As New TextBox With {.Name = "txtDataInicio", .Width = 140}
    Friend WithEvents txtHoraInicio As New TextBox With {.Name = "txtHoraInicio", .Width = 90}
    Friend WithEvents txtDataFim As New TextBox With {.Name = "txtDataFim", .Width = 140}
    Friend WithEvents txtInstrucoes As New TextBox With {.Name = "txtInstrucoes", .Width = 480, .Height = 60, .Multiline = True}
    Friend WithEvents lblStatus As New Label With {.Name = "lblStatus", .AutoSize = True}
    Friend WithEvents dgvServicos As DataGridView
    Friend WithEvents btnServicos As New ToolStripButton With {.Name = "btnServicos", .Text = "Serviços", .DisplayStyle = ToolStripItemDisplayStyle.Text}

    Public Sub New()
        MyBase.New("Ordem de Manutenção", "TBL_PRATICAGEM_MANUTENCAO_ORDEM", "CD_ORDEM", "")
        Campo("Lancha", "CD_PRATICAGEM_LANCHA", txtLancha, lblLancha)
        Campo("Plano de Manutenção", "CD_PRATICAGEM_PLANO_MANUTENCAO", txtPlano)
        Campo("Horímetro", "VL_HORIMETRO", txtHorimetro)
        Campo("Início", "DT_INICIO", txtDataInicio)
        Campo("Hora de Início", "HR_INICIO", txtHoraInicio)
        Campo("Fim", "DT_FIM", txtDataFim)
        Campo("Instruções", "DS_INSTRUCOES", txtInstrucoes)
        Linha_Tela(pnl_Campos, "Status", lblStatus)
        ' The field panel is docked at the top with a fixed height, which leaves the space below
        ' for the services grid.
        pnl_Campos.Dock = DockStyle.Top
        pnl_Campos.Height = 300
        dgvServicos = Grade(Me, "dgvServicos")
        Controls.OfType(Of ToolStrip)().First().Items.Insert(4, btnServicos)
    End Sub

    ''' <summary>The services of the order in their own screen (closed orders read-only there), then the list again.</summary>
    Private Sub btnServicos_Click(sender As Object, e As EventArgs) Handles btnServicos.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' The status is read from the stored order, not from lblStatus. Any numeric status
            ' other than 1 opens the services read-only, while 1 or a missing value allows
            ' editing; for example, status 2 passes True.
            Dim Status = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_PRATICAGEM_MANUTENCAO_ORDEM", "CD_ORDEM = " & CLng(lbl_Cod.Text), "", "")
            Centra_Detalhamento(New frmPraticagemManutencaoOrdemServico(CInt(lbl_Cod.Text), IsNumeric(Status) AndAlso CInt(Status) <> 1))
            ' Afterwards the descriptions and the grid are read again, so they show the services
            ' as stored.
            Carregar_Descricoes()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Protected Overrides ReadOnly Property Localizar_Ao_Abrir As Boolean
        Get
            ' The form locates a record on opening when a search has chosen one or when frm_Nome
            ' is "Geracao_ordem"; otherwise it opens empty.
            Return SelecionouRegistroPesquisa OrElse frm_Nome = "Geracao_ordem"
        End Get
    End Property

    Protected Overrides Sub Limpar()
        MyBase.Limpar()
        lblLancha.Text = ""
        lblStatus.Text = ""
        ' The grid is emptied only once it exists.
        If dgvServicos IsNot Nothing Then dgvServicos.DataSource = Nothing
    End Sub

    Protected Overrides Sub Carregar_Descricoes()
        Try
            ' The boat name is looked up only for a numeric boat code; otherwise lblLancha is left
            ' as it is.
            If IsNumeric(txtLancha.Text) Then
                lblLancha.Text = CStr(If(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_PRATICAGEM_LANCHA", "TBL_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA = " & CLng(txtLancha.Text), "", ""), ""))
            End If
            ' lbl_Cod goes through CLng without a check. A non-numeric code throws here, and the
            ' Catch reports it after the boat name is already set.
            Dim Status = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_PRATICAGEM_MANUTENCAO_ORDEM", "CD_ORDEM = " & CLng(lbl_Cod.Text), "", "")
            ' Status 1 shows as Aberta, any other number shows as the number itself (2 shows "2"),
            ' and a missing value shows as empty.
            lblStatus.Text = If(IsNumeric(Status), If(CInt(Status) = 1, "Aberta", CStr(Status)), "")
            Dim Ds As New DataSet
            ' Services are listed by CD_ITEM. The inner join leaves out any service whose material
            ' row is missing.
            Set_Data_Pesquisa("SELECT S.CD_ITEM, S.CD_MATERIAL, M.DS_MATERIAL, S.VL_QUANTIDADE, S.VL_UNITARIO, S.VL_TOTAL " &
                              "FROM DBO.TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO AS S INNER JOIN DBO.TBL_MATERIAIS AS M ON M.CD_MATERIAL = S.CD_MATERIAL " &
                              "WHERE S.CD_ORDEM = " & CLng(lbl_Cod.Text) & " ORDER BY S.CD_ITEM", Ds, "SERVICOS")
            dgvServicos.DataSource = Ds.Tables("SERVICOS")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
