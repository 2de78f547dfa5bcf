' Prepares a user-group access form and fills its grids of allowed stock natures, current
' accounts, companies and branches from the database. Each grid loader follows the same path:
' build a query filtered by the group code shown on frm_Usuarios_Grupo, fill a new DataSet through
' Set_Data_Pesquisa, then bind it to a grid and navigator via a BindingSource. Shared state is the
' main form: its image list supplies every icon and its status label reports progress. Every
' routine sends any exception to Trata_Erros along with its own method name.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.IO.Directory
Imports System.IO.Path
Imports System.IO.StringReader
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Assigns toolbar and button icons by fixed positions in frm_Principal.img_Menus, so that image
  ''' list must already be loaded and hold at least 126 images. An index past its end throws and is
  ''' handled by the catch below.
  ''' </summary>
  Private Sub Carrega_Imagens()

Try

  ' Both bars share the main form's image list, so their items can refer to images by index in
  ' that same list.
  nav_Bar_Faturamento.ImageList = frm_Principal.img_Menus
  bar_Menu.ImageList = frm_Principal.img_Menus

  btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
  btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
  btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
  btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
  btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
  btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
  btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

  btn_Todos.Image = frm_Principal.img_Menus.Images.Item(67)
  btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(66)
  btn_Acesso.Image = frm_Principal.img_Menus.Images.Item(63)
  btn_Visualizar.Image = frm_Principal.img_Menus.Images.Item(68)
  btn_Incluir.Image = frm_Principal.img_Menus.Images.Item(64)
  btn_Alterar.Image = frm_Principal.img_Menus.Images.Item(65)
  btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(62)

  btn_Localizar_Texto.Image = frm_Principal.img_Menus.Images.Item(106)

  btn_Habilita_Campos.Image = frm_Principal.img_Menus.Images.Item(123)
  btn_Oculta_Pesquisa.Image = frm_Principal.img_Menus.Images.Item(124)
  btn_Metodo.Image = frm_Principal.img_Menus.Images.Item(125)

Catch ex As Exception
    ' Appending GetCurrentMethod().Name tags the message with this routine's name, so the same
    ' handler line can be reused in each method.
    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
End Try
  End Sub

  ''' <summary>
  ''' Makes the four limit fields valid numbers and shows them in one display format. It runs before
  ''' the limits are read or shown.
  ''' </summary>
  Private Sub Formata_Campos()

Try
  frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
  ' DoEvents lets the status label repaint before the work below runs.
  System.Windows.Forms.Application.DoEvents()

' Non-numeric text, including an empty box, becomes 0 (implicitly converted to "0"), so the Format
' calls below always receive a number.
If Not IsNumeric(txt_PrMaximo_Desconto.Text) Then txt_PrMaximo_Desconto.Text = 0
If Not IsNumeric(txt_VlMaximo_Desconto.Text) Then txt_VlMaximo_Desconto.Text = 0
If Not IsNumeric(txt_VlMaximo_BaixaCR.Text) Then txt_VlMaximo_BaixaCR.Text = 0
If Not IsNumeric(txt_VlMaximo_BaixaCP.Text) Then txt_VlMaximo_BaixaCP.Text = 0

' The VB "Standard" named format applies thousands separators and two decimals, following the
' current culture.
txt_PrMaximo_Desconto.Text = Format(txt_PrMaximo_Desconto.Text, "Standard")
txt_VlMaximo_Desconto.Text = Format(txt_VlMaximo_Desconto.Text, "Standard")
txt_VlMaximo_BaixaCR.Text = Format(txt_VlMaximo_BaixaCR.Text, "Standard")
txt_VlMaximo_BaixaCP.Text = Format(txt_VlMaximo_BaixaCP.Text, "Standard")

  frm_Principal.st_Status.Text = "Pronto."

Catch ex As Exception
    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
End Try

  End Sub
  ''' <summary>
  ''' Reloads the stock-nature grid for the current group. Each call creates a new DataSet and
  ''' BindingSource, which replace the previous binding.
  ''' </summary>
  Private Sub Carrega_Grid_Natureza_Estoque()

  Try

    ' Clears the description label when the code box holds no number, so a stale description is
    ' not left beside an empty or invalid code.
    If Not IsNumeric(txt_CME.Text) Then lbl_CME.Text = ""

    Dim dts_Natureza_Estoque As New DataSet
    Dim bds_Natureza_Estoque As New BindingSource

    Dim Sql As String = ""

    ' Val reads the leading number of the group label and CLng makes it a whole number. For
    ' example, "12" gives CD_GRUPO = 12, and an empty label gives 0. X_EXCLUIR is a constant
    ' column that carries the text 'Remover' on every row.
    Sql = "SELECT CD_GRUPO, CD_CME, DS_CME, 'Remover' AS X_EXCLUIR " & _
          "FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE " & _
          "WHERE (CD_GRUPO = " & CLng(Val(frm_Usuarios_Grupo.lbl_Cod.Text)) & ") " & _
          "ORDER BY CD_CME"

    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
    System.Windows.Forms.Application.DoEvents()

    Loading_Inicia(False)

    Call Set_Data_Pesquisa(Sql, dts_Natureza_Estoque, "TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE", 0)

    bds_Natureza_Estoque.DataSource = dts_Natureza_Estoque
    ' Looking up the table by the same name passed to Set_Data_Pesquisa depends on that call
    ' creating it. If the table is missing, Tables returns Nothing and the .TableName access
    ' throws into the handler.
    bds_Natureza_Estoque.DataMember = dts_Natureza_Estoque.Tables("TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE").TableName

    nav_Bar_Natureza_Estoque.BindingSource = bds_Natureza_Estoque
    dgv_Natureza_Estoque.DataSource = bds_Natureza_Estoque

    If dgv_Natureza_Estoque.RowCount = 0 Then
      frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
    Else
      ' Binding a DataGridView selects its first row by default. Clearing that selection leaves no
      ' row highlighted after a load.
      dgv_Natureza_Estoque.Rows(0).Selected = False
    End If

    Loading_Fim(False)

    Sql = String.Empty
    frm_Principal.st_Status.Text = "Pronto."

  Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
  End Try

  End Sub
  ''' <summary>
  ''' Loads the current-account rows granted to the group, using the same query, fill and bind
  ''' sequence as the stock-nature loader.
  ''' </summary>
  Private Sub Carrega_Grid_Conta_Corrente()

  Try

    If Not IsNumeric(txt_Conta_Corrente.Text) Then lbl_Conta_Corrente.Text = ""

    Dim dts_Conta_Corrente As New DataSet
    Dim bds_Conta_Corrente As New BindingSource

    Dim Sql As String = ""

    ' The group filter is built the same way as in the other loaders, so all four grids always
    ' show the same group.
    Sql = "SELECT CD_GRUPO, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, 'Remover' AS X_EXCLUIR " & _
          "FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " & _
          "WHERE (CD_GRUPO = " & CLng(Val(frm_Usuarios_Grupo.lbl_Cod.Text)) & ") " & _
          "ORDER BY CD_CONTA_CORRENTE"

    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
    System.Windows.Forms.Application.DoEvents()

    Loading_Inicia(False)

    Call Set_Data_Pesquisa(Sql, dts_Conta_Corrente, "TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", 0)

    bds_Conta_Corrente.DataSource = dts_Conta_Corrente
    bds_Conta_Corrente.DataMember = dts_Conta_Corrente.Tables("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE").TableName

    nav_Bar_Natureza_Estoque.BindingSource = bds_Conta_Corrente
    dgv_Conta_Corrente.DataSource = bds_Conta_Corrente

    If dgv_Conta_Corrente.RowCount = 0 Then
      frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
    Else
      dgv_Conta_Corrente.Rows(0).Selected = False
    End If

    Loading_Fim(False)

    Sql = String.Empty
    frm_Principal.st_Status.Text = "Pronto."

  Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
  End Try

  End Sub
  ''' <summary>
  ''' Loads the companies allowed for the group. An empty result leaves the grid bound to an empty
  ''' table rather than unbound.
  ''' </summary>
  Private Sub Carrega_Grid_Empresa()

  Try

    If Not IsNumeric(txt_Empresa.Text) Then lbl_Empresa.Text = ""

    Dim dts_Empresa As New DataSet
    Dim bds_Empresa As New BindingSource

    Dim Sql As String = ""

    Sql = "SELECT CD_GRUPO, CD_EMPRESA, DS_EMPRESA, 'Remover' AS X_EXCLUIR " & _
          "FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS " & _
          "WHERE (CD_GRUPO = " & CLng(Val(frm_Usuarios_Grupo.lbl_Cod.Text)) & ") " & _
          "ORDER BY CD_EMPRESA"

    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresas."
    System.Windows.Forms.Application.DoEvents()

    Loading_Inicia(False)

    Call Set_Data_Pesquisa(Sql, dts_Empresa, "TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS", 0)

    bds_Empresa.DataSource = dts_Empresa
    bds_Empresa.DataMember = dts_Empresa.Tables("TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS").TableName

    nav_Bar_Empresas.BindingSource = bds_Empresa
    dgv_Empresas.DataSource = bds_Empresa

    If dgv_Empresas.RowCount = 0 Then
      frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
    Else
      dgv_Empresas.Rows(0).Selected = False
    End If

    Loading_Fim(False)

    Sql = String.Empty
    frm_Principal.st_Status.Text = "Pronto."

  Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
  End Try

  End Sub
  ''' <summary>
  ''' Loads the branches allowed for the group into dgv_Filial and its navigator.
  ''' </summary>
  Private Sub Carrega_Grid_Filial()

  Try

    If Not IsNumeric(txt_Filial.Text) Then lbl_Filial.Text = ""

    Dim dts_Filial As New DataSet
    Dim bds_Filial As New BindingSource

    Dim Sql As String = ""

    ' Ordering by CD_FILIAL keeps the rows in code order each time the grid is reloaded.
    Sql = "SELECT CD_GRUPO, CD_FILIAL, DS_FILIAL, 'Remover' AS X_EXCLUIR " & _
          "FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS " & _
          "WHERE (CD_GRUPO = " & CLng(Val(frm_Usuarios_Grupo.lbl_Cod.Text)) & ") " & _
          "ORDER BY CD_FILIAL"

    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais."
    System.Windows.Forms.Application.DoEvents()

    Loading_Inicia(False)

    Call Set_Data_Pesquisa(Sql, dts_Filial, "TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS", 0)

    bds_Filial.DataSource = dts_Filial
    bds_Filial.DataMember = dts_Filial.Tables("TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS").TableName

    nav_Bar_Filial.BindingSource = bds_Filial
    dgv_Filial.DataSource = bds_Filial

    If dgv_Filial.RowCount = 0 Then
      frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
    Else
      dgv_Filial.Rows(0).Selected = False
    End If

    Loading_Fim(False)

    Sql = String.Empty
    frm_Principal.st_Status.Text = "Pronto."

  Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
  End Try

  End Sub
  ''' <summary>
  ''' Looks at the selected tab and returns early when that tab's access grid has no rows. Only a
  ''' non-empty grid lets the method reach the status update.
  ''' </summary>
  Private Sub Get_Campo_Pesquisa_Grid()
  Try
    ' The match is on the tab's visible caption, so renaming a tab page changes which case
    ' applies. A caption not listed here skips the check entirely. If no tab is selected, the
    ' access throws and goes to the handler.
    Select Case tab_Acessos.SelectedTab.Text
      Case "Ajuda"
        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

      Case "Faturamento"
        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

      Case "Financeiro"
        If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub

      Case "Estoque"
        If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub

      Case "Compras"
        If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub

      Case "Gerenciador Empresa"
        If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub

      Case "Contabilidade"
        If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

      Case "NF-e"
        If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

      Case "CT-e"
        If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

      Case "Administração"
        If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

      Case "Cereais"
        If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

    End Select

    ' This line is reached only after the row-count check has passed, or when the selected tab
    ' matches no case.
    st_Pesquisa.Text = "Pronto."

  Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
  End Try
  End Sub
End Class
