' Partial form code that prepares the screen and fills its two grids from the database. Button
' images come from the main form's shared image list. A permission check on the user's record
' marks the window title as read-only. Each grid is refilled from its own table through an OleDb
' adapter, DataSet and BindingSource, using the shared CnBanco connection string. The second grid
' also updates three total labels. Every routine writes progress to the main form's status bar and
' sends any exception to Trata_Erros along with the current method name.
Imports ADODB
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Security
Imports System.Security.Cryptography
Imports System.Threading.Thread
Imports dalroLor.Rotinas
Imports Mivorio.Empresarial.Business
Imports Mivorio.Empresarial.Data
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Dao
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.UI.Interface
Imports Mivorio.Empresarial.Utilitario.AccessApi.Relatorios.Section

Partial Public Class frm_Rateio_Custos
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try
            ' The button images are picked by position in frm_Principal.img_Menus. An index
            ' outside the list throws, and the catch reports it. Any buttons after the failing one
            ' are left without images.
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            btn_Ratear.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            ' A client-side cursor loads the whole result set into memory before the fields below
            ' are read.
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim sSql As String
            sSql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                   "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, _
                            Me.Name, _
                            0, _
                            TbPermissoes, _
                            sSql)
            sSql = String.Empty
            ' Only the current record is read, which is the first row of the permission query. The
            ' title gets the read-only suffix only when all three flags are False. If even one
            ' flag is True, the title is left unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And _
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And _
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Grid_Notas()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos."
            ' DoEvents lets the status text repaint before the blocking query starts.
            System.Windows.Forms.Application.DoEvents()
            Dim sSql As String = ""
            Loading_Inicia(False)
            ' Fill appends rows to an existing table, so the DataSet is cleared first to avoid
            ' duplicating rows on each reload.
            Ds_Notas.Clear()
            sSql = "SELECT * FROM DBO.TMP_RATEIO_FRETE"
            ' The adapter gets only the connection string and opens its own connection, separate
            ' from the open CnBanco object.
            Dt_Adapter_Notas = New System.Data.OleDb.OleDbDataAdapter(sSql, CnBanco.ConnectionString)
            Dt_Adapter_Notas.Fill(Ds_Notas, "DBO.TMP_RATEIO_FRETE")

            Bs_Notas.DataSource = Ds_Notas
            Bs_Notas.DataMember = Ds_Notas.Tables.Item("DBO.TMP_RATEIO_FRETE").TableName
            ' The navigator and the grid share one BindingSource, so moving in either one moves
            ' the current row in both.
            nav_Bar.BindingSource = Bs_Notas
            dgv_Notas.DataSource = Bs_Notas
            Loading_Fim(False)
            sSql = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Notas_Selecionadas()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos."
            System.Windows.Forms.Application.DoEvents()
            Dim sSql As String = ""
            Loading_Inicia(False)
            Ds_Notas_Selecionadas.Clear()
            sSql = "SELECT * FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS"
            ' Same load pattern as Carrega_Grid_Notas, but for the second table. This grid has no
            ' navigator attached.
            Dt_Adapter_Notas_Selecionadas = New System.Data.OleDb.OleDbDataAdapter(sSql, CnBanco.ConnectionString)
            Dt_Adapter_Notas_Selecionadas.Fill(Ds_Notas_Selecionadas, "DBO.TMP_RATEIO_FRETE_SELECIONADAS")
            Bs_Notas_Selecionadas.DataSource = Ds_Notas_Selecionadas
            Bs_Notas_Selecionadas.DataMember = Ds_Notas_Selecionadas.Tables.Item("DBO.TMP_RATEIO_FRETE_SELECIONADAS").TableName
            dgv_Notas_Selecionadas.DataSource = Bs_Notas_Selecionadas
            Loading_Fim(False)
            ' Compute over an empty table returns DBNull, and CDbl would fail on it. The row-count
            ' check avoids that and writes zeros instead.
            If dgv_Notas_Selecionadas.RowCount > 0 Then
                ' Example: two rows with VL_TOTAL 10.5 and 4.5 give a Sum of 15, so the label
                ' shows 15.
                lbl_VlTotal_Selecionado.Text = CDbl(Ds_Notas_Selecionadas.Tables.Item("DBO.TMP_RATEIO_FRETE_SELECIONADAS").Compute("Sum(VL_TOTAL)", ""))
                lbl_NrQuantidade.Text = CDbl(Ds_Notas_Selecionadas.Tables.Item("DBO.TMP_RATEIO_FRETE_SELECIONADAS").Compute("Sum(NR_ITENS)", ""))
                lbl_NrDocumentos.Text = dgv_Notas_Selecionadas.RowCount
            Else
                lbl_VlTotal_Selecionado.Text = 0
                lbl_NrQuantidade.Text = 0
                lbl_NrDocumentos.Text = 0
            End If
            sSql = String.Empty
            ' Formata_Campos runs only after binding and totals, so it sees the freshly loaded
            ' columns and label values.
            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
