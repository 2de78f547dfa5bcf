' Sets up a form that shows an order's exchange items in a grid, with an ADO recordset read for
' the logged-in user's permissions on this form. Icons from the main form's image list are
' assigned to buttons, grid headers are aligned, and shortcut keys are mapped to search, delete,
' table info and close. The recordsets held in the fields TbPermissoes and TbProdutos_Troca are
' closed and released when the form closes. Every method wraps its body in Try and sends the
' message and its own method name to Procedures.Trata_Erros.
Imports ADODB
Imports Mivorio.FormBase
Imports System.Net.Mail
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports AutoMapper
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frm_Pedidos_Troca_Item
    Inherits System.Windows.Forms.Form

#Region " Carrega as Imagens para os Botões "

    ''' <summary>
    ''' Icons are chosen by position in the main form's shared image list, so these indices must
    ''' stay in step with that list's order; an index out of range raises and is reported through
    ''' the catch.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            With Me
                .nav_Bar.ImageList = frm_Principal.img_Menus
                .btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
                .btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
                .btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
                .btn_Executar.Image = frm_Principal.img_Menus.Images(20)
                .btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
                .btn_Sair.Image = frm_Principal.img_Menus.Images(9)
                .btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


#Region " Verifica as Permissões do Usuário Logado "

    ''' <summary>
    ''' Queries the permission row for this form's name and the current user code, and marks the
    ''' window title read-only when that row grants none of include, delete or alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' The connection and client-side cursor must be set on the recordset before
                ' Abrir_RecordSet opens it.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Comando As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Comando)

            Comando = ""
            ' Only the first returned row is read; with no rows, ADO raises on field access and
            ' the catch runs, leaving the title unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' The suffix is appended with +=, so a second call would add it twice.
                Me.Text += " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

#End Region

#Region " Alinha o Header das Colunas do Grid "

    ''' <summary>
    ''' Each named column must already exist in the grid, or the lookup returns Nothing and the
    ''' alignment line raises.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            With Me.dgv_Detalhamento
                .Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .AutoGenerateColumns = False
            End With

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Form Closed "

    Private Sub frm_Pedidos_Troca_Item_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' State 1 is ADO's open state; only open recordsets are closed, and both fields are
            ' then set to Nothing, so nothing on this form can reuse them after closing.
            If TbProdutos_Troca.State = 1 Then
                TbProdutos_Troca.Close()
            End If
            TbProdutos_Troca = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " KeyDown "

    Private Sub frm_Pedidos_Troca_Item_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut fires only without Shift; unlike the other branches, search has no
            ' Exit Sub, so the remaining key checks still run afterwards.
            If e.KeyCode = Cd_Pesquisar And e.Shift = vbFalse Then
                e.Handled = False
                Carrega_Grid_Itens()
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = vbFalse Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = vbFalse Then
                e.Handled = False
                ' Passes this form, an empty string and a fixed table name to Informacao_Tabelas.
                Informacao_Tabelas(Me, "", "SRE_FINANCEIRO_BOLETOS_PARCELAS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = vbFalse Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " KeyPress "

    Private Sub frm_Pedidos_Troca_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
