' Runs the armament map report. It stops with the errors shown when either date is not a date or
' any error mark is left on the form. Otherwise it copies the period, model, control filter and
' print style into frm_Principal and Variaveis, and opens the exit or entry layout. These globals
' must be set before Centra_Relatorio because the layout takes its values from them.
Partial Public Class frm_Rel_Armamentos_Mapas_Entrada_E_Saida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the armament entry or exit map of the chosen movement, as the armament maps screen opens
    ''' its "Mapa Entradas" and "Mapa Saídas" layouts: the report reads the period, company, branch,
    ''' user and armament control filter through its formula fields.
    ''' </summary>
    Private Sub ArmamentoMapaEntradaSaida()
        ' Both dates are checked before anything else, so both fields can be marked in the same
        ' run.
        If Not IsDate(field_data_inicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, field_data_inicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
        If Not IsDate(field_data_final.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, field_data_final, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
        ' Verifica_ErrorProvider looks at the whole form, so an error mark left on any other field
        ' also blocks the report.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
        ' DoEvents lets the status bar repaint before the report setup runs.
        Application.DoEvents()

        frm_Principal.Dt_Inicial_Relatorios = field_data_inicial.Text
        frm_Principal.Dt_Final_Relatorios = field_data_final.Text
        frm_Principal.X_Sintetico_Relatorios = cmb_modelo.SelectedIndex
        ' The list position is passed as text. The second item gives "1", and no selection gives
        ' "-1".
        frm_Principal.cd_Classificacao_Filtro = CType(cmb_controle_armamento.SelectedIndex, String)

        ' Only the exact text "Gráfico" gives style 1; any other text, including an empty one,
        ' gives 2.
        If cmb_modo_impressao.Text = "Gráfico" Then
            Variaveis.Imp_Estilo = 1
        Else
            Variaveis.Imp_Estilo = 2
        End If

        ' Clearing the formula keeps a formula left by an earlier report from being applied to
        ' this one.
        Variaveis.Ds_Formula_Relatorio = Nothing
        nomeRelatorioEdoc = Me.Name

        ' Only the exact text "Saída" opens the exit map; any other text, including empty, opens
        ' the entry map.
        If cmb_movimentacoes.Text = "Saída" Then
            Variaveis.frm_Chamou_Relatorio = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaSaida"
            Variaveis.frm_Chamou = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaSaida"
            Centra_Relatorio("rel_Mapa_Saidas_Armamento.lay", Me.Text, "Relatório de Armamento - Mapa Saidas", Nothing, "", 0)
        Else
            Variaveis.frm_Chamou_Relatorio = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaEntrada"
            Variaveis.frm_Chamou = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaEntrada"
            Centra_Relatorio("rel_Mapa_Entradas_Armamento.lay", Me.Text, "Relatório de Armamento - Mapa Entradas", Nothing, "", 0)
        End If

        ' Only frm_Chamou is cleared after the report call; frm_Chamou_Relatorio keeps the
        ' caller's name.
        Variaveis.frm_Chamou = ""
        frm_Principal.st_Status.Text = "Pronto."
    End Sub

End Class
