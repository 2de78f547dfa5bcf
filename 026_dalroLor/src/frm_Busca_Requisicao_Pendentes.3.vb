' Handles the two buttons of the pending-requisition search form. Invoicing first checks that the
' grid has rows and that the company has workflow situations configured. It then looks up the
' workflow item for the selected row's status and compares it with the situation count minus one.
' On a match it opens the import detail form and then the invoice notes form; otherwise it names
' the required status. Refresh reloads the grid.
Imports System.Data.OleDb
Imports ADODB

Partial Public Class frm_Busca_Requisicao_Pendentes
    Inherits System.Windows.Forms.Form

    Private Sub btn_Faturar_Click(sender As Object, e As EventArgs) Handles btn_Faturar.Click

        Try
            ' The later steps read CurrentRow, so an empty grid stops here.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Fluxograma de Situação de Orçamento."
            Application.DoEvents()

            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then
                MsgBox("Fluxograma para Faturamento não Configurado no Cadastro da Empresa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Registro As String

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Situação de Orçamento."
            Application.DoEvents()
            ' Reads the CD_ITEM of the workflow entry whose CD_STATUS matches the selected row's
            ' status.
            Registro = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                          "CD_ITEM",
                                          "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES",
                                          "CD_EMPRESA = " & Codigo_Empresa & " AND CD_STATUS  = " & dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Value,
                                          "", "")
            ' A non-numeric result, such as an empty one, becomes "0" so that CDbl below does not
            ' throw.
            If Not IsNumeric(Registro) Then
                Registro = "0"
            End If

            Dim Item_Situacao_Finaliza_Fluxograma As String

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Orçamento."
            Application.DoEvents()

            ' Five configured situations give item 4. A single situation gives 0, which is raised
            ' to 1 below.
            Item_Situacao_Finaliza_Fluxograma = Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) - 1
            If Item_Situacao_Finaliza_Fluxograma = "0" Then
                Item_Situacao_Finaliza_Fluxograma = "1"
            End If

            My.Forms.frm_Principal.st_Status.Text = "Verificando se Situação Permite Faturamento Fluxograma do Orçamento."
            Application.DoEvents()

            ' Both values are strings, so they are compared numerically.
            If CDbl(Registro) = CDbl(Item_Situacao_Finaliza_Fluxograma) Then
                frm_Chamou = Me.Name
                ' Codigo_Pesquisado is shared state that the detail form and the invoice form work
                ' from.
                Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value
                Centra_Detalhamento(My.Forms.frm_Importar_Lancamentos, 0)
                ' The invoice form opens only if Codigo_Pesquisado is still positive after the
                ' detail form returns.
                If Codigo_Pesquisado > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    CentraMDIFilho(My.Forms.frm_Principal, My.Forms.frm_Notas_Faturamento, 0)
                End If
            Else
                Dim Descricao_Item As String
                ' Fetches the description of the required item for the warning message.
                Descricao_Item = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_STATUS", "SEL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM = " & Item_Situacao_Finaliza_Fluxograma, "", "")
                MsgBox("Status do Orçamento não Permite Gerar Faturamento." & vbNewLine & "Para Faturar o Orçamento a Situação deve ser igual à [ " & Descricao_Item & " ]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click

        ' Unbinds the grid before Pesquisar repopulates it.
        dgv_Pesquisa.DataSource = Nothing
        Loading_Inicia(False)
        Pesquisar()
        Loading_Fim(False)

    End Sub

End Class
