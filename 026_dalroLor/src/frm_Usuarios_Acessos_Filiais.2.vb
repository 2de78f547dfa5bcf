' Partial form class that loads and shows a user's access lists for companies, branches, stock
' natures and checking accounts, and prepares the form's icons and numeric limit fields. Each
' Carrega_Grid_* method follows the same path: it reads the user code from frm_Usuarios.lbl_Cod,
' builds a SELECT for one access table, fills a DataSet through Set_Data_Pesquisa, and binds the
' result through a fresh BindingSource to a grid and its navigator. Progress is reported through
' the shared status label on frm_Principal. Every method catches its own exceptions and passes the
' message and the current method name to Trata_Erros, so a failure ends that method without
' reaching the caller.
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icons are taken by position from the shared frm_Principal.img_Menus list, so the list must
    ''' hold at least 163 images. An index past the end throws, and the assignments after it are
    ''' skipped because they share one Try block.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar_Faturamento.ImageList = frm_Principal.img_Menus
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Localizar_Texto.Image = frm_Principal.img_Menus.Images(106)
            btn_Incluir.Image = frm_Principal.img_Menus.Images(155)
            btn_Alterar.Image = frm_Principal.img_Menus.Images(156)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(157)
            btn_Visualizar.Image = frm_Principal.img_Menus.Images(158)
            btn_Acesso.Image = frm_Principal.img_Menus.Images(159)
            btn_Metodo.Image = frm_Principal.img_Menus.Images(160)
            btn_Oculta_Pesquisa.Image = frm_Principal.img_Menus.Images(161)
            btn_Habilita_Campos.Image = frm_Principal.img_Menus.Images(162)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            ' The status text is set before DoEvents so the label repaints before the formatting
            ' runs.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Any field that is not numeric, including an empty one, is reset to 0 so the Format
            ' calls below always get a numeric value.
            If IsNumeric(txt_PrMaximo_Desconto.Text) = False Then
                txt_PrMaximo_Desconto.Text = 0
            End If
            If IsNumeric(txt_VlMaximo_Desconto.Text) = False Then
                txt_VlMaximo_Desconto.Text = 0
            End If
            If IsNumeric(txt_VlMaximo_BaixaCR.Text) = False Then
                txt_VlMaximo_BaixaCR.Text = 0
            End If
            If IsNumeric(txt_VlMaximo_BaixaCP.Text) = False Then
                txt_VlMaximo_BaixaCP.Text = 0
            End If
            ' The "Standard" named format writes the value with thousands separators and two
            ' decimals in the current culture, for example 0 becomes 0.00 when the decimal
            ' separator is a period.
            txt_PrMaximo_Desconto.Text = Format(txt_PrMaximo_Desconto.Text, "Standard")
            txt_VlMaximo_Desconto.Text = Format(txt_VlMaximo_Desconto.Text, "Standard")
            txt_VlMaximo_BaixaCR.Text = Format(txt_VlMaximo_BaixaCR.Text, "Standard")
            txt_VlMaximo_BaixaCP.Text = Format(txt_VlMaximo_BaixaCP.Text, "Standard")


            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the stock natures the user may access into dgv_Natureza_Estoque. It is rebuilt from
    ''' the database on every call, and a new DataSet and BindingSource replace the previous
    ''' binding.
    ''' </summary>
    Private Sub Carrega_Grid_Natureza_Estoque()
        Try
            ' A non-numeric code in the search box clears its description label, so no stale
            ' description stays next to an invalid code.
            If IsNumeric(txt_CME.Text) = False Then
                lbl_CME.Text = ""
            End If
            Dim COMANDO As String = String.Empty
            Dim DS_PESQUISA As New DataSet
            Dim BS_PESQUISA As New BindingSource


            ' The constant 'Remover' column gives each row a text cell under X_EXCLUIR. Val turns
            ' the user code into a number, so text that does not start with digits gives 0 and the
            ' query matches user 0. For example, "12" gives WHERE (CD_CODUSUARIO = 12).
            COMANDO = "SELECT CD_CODUSUARIO, CD_CME, DS_CME, 'Remover' AS X_EXCLUIR" _
                & " FROM DBO.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE" _
                & " WHERE (CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & ")" _
                & " ORDER BY CD_CME"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa is expected to fill the DataSet under this table name. The
            ' DataMember lookup below depends on that name, because Tables() returns Nothing for
            ' an unknown name and the TableName access then throws.
            Set_Data_Pesquisa(COMANDO, DS_PESQUISA, "TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE", 0)

            BS_PESQUISA.DataSource = DS_PESQUISA
            BS_PESQUISA.DataMember = DS_PESQUISA.Tables("TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE").TableName

            nav_Bar_Natureza_Estoque.BindingSource = BS_PESQUISA

            dgv_Natureza_Estoque.DataSource = BS_PESQUISA

            ' With no rows, only the status is updated. Otherwise the first row, which the grid
            ' selects on binding, is deselected so that no record looks chosen.
            If dgv_Natureza_Estoque.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Natureza_Estoque.Rows(0).Selected = False
            End If

            ' Loading_Fim is reached only on success. If an exception is thrown after
            ' Loading_Inicia, control goes straight to the Catch block.
            Loading_Fim(False)
            Dim LINHAS_TOTAIS As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the stock nature load, but for checking accounts, bound to dgv_Conta_Corrente.
    ''' This table also filters on CD_CODUSUARIO.
    ''' </summary>
    Private Sub Carrega_Grid_Conta_Corrente()
        Try
            If IsNumeric(txt_Conta_Corrente.Text) = False Then
                lbl_Conta_Corrente.Text = ""
            End If
            Dim COMANDO As String = String.Empty
            Dim DS_PESQUISA As New DataSet
            Dim BS_PESQUISA As New BindingSource


            ' The user code comes from the open frm_Usuarios form, so that form must have a user
            ' loaded before this runs.
            COMANDO = "SELECT CD_CODUSUARIO, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, 'Remover' AS X_EXCLUIR" _
                & " FROM DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE" _
                & " WHERE (CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & ")" _
                & " ORDER BY CD_CONTA_CORRENTE"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Set_Data_Pesquisa(COMANDO, DS_PESQUISA, "TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", 0)

            BS_PESQUISA.DataSource = DS_PESQUISA
            BS_PESQUISA.DataMember = DS_PESQUISA.Tables("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE").TableName

            ' The new BindingSource is assigned to nav_Bar_Natureza_Estoque here, so that
            ' navigator follows the checking-account rows after this call.
            nav_Bar_Natureza_Estoque.BindingSource = BS_PESQUISA

            dgv_Conta_Corrente.DataSource = BS_PESQUISA

            If dgv_Conta_Corrente.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Conta_Corrente.Rows(0).Selected = False
            End If

            Loading_Fim(False)
            Dim LINHAS_TOTAIS As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the companies the user may access into dgv_Empresas and nav_Bar_Empresas. Unlike the
    ''' stock nature and checking account tables, this table keys the user as CD_USUARIO.
    ''' </summary>
    Private Sub Carrega_Grid_Empresa()
        Try
            If IsNumeric(txt_Empresa.Text) = False Then
                lbl_Empresa.Text = ""
            End If
            Dim COMANDO As String = String.Empty
            Dim DS_PESQUISA As New DataSet
            Dim BS_PESQUISA As New BindingSource


            ' Rows are ordered by company code, so the first grid row is the lowest CD_EMPRESA.
            COMANDO = "SELECT CD_USUARIO, CD_EMPRESA, DS_EMPRESA, 'Remover' AS X_EXCLUIR" _
                & " FROM DBO.TBL_USUARIOS_ACESSOS_EMPRESAS" _
                & " WHERE (CD_USUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & ")" _
                & " ORDER BY CD_EMPRESA"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresas."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Set_Data_Pesquisa(COMANDO, DS_PESQUISA, "TBL_USUARIOS_ACESSOS_EMPRESAS", 0)

            BS_PESQUISA.DataSource = DS_PESQUISA
            BS_PESQUISA.DataMember = DS_PESQUISA.Tables("TBL_USUARIOS_ACESSOS_EMPRESAS").TableName

            nav_Bar_Empresas.BindingSource = BS_PESQUISA

            dgv_Empresas.DataSource = BS_PESQUISA

            ' An empty result leaves the grid bound to an empty table rather than unbound, so
            ' later rebinding works the same way.
            If dgv_Empresas.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Empresas.Rows(0).Selected = False
            End If

            Loading_Fim(False)
            Dim LINHAS_TOTAIS As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the branches the user may access into dgv_Filial and nav_Bar_Filial. The query filters
    ''' on CD_USUARIO and orders by CD_FILIAL.
    ''' </summary>
    Private Sub Carrega_Grid_Filial()
        Try
            If IsNumeric(txt_Filial.Text) = False Then
                lbl_Filial.Text = ""
            End If
            Dim COMANDO As String = String.Empty
            Dim DS_PESQUISA As New DataSet
            Dim BS_PESQUISA As New BindingSource


            COMANDO = "SELECT CD_USUARIO, CD_FILIAL, DS_FILIAL, 'Remover' AS X_EXCLUIR" _
                & " FROM DBO.TBL_USUARIOS_ACESSOS_FILIAIS" _
                & " WHERE (CD_USUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & ")" _
                & " ORDER BY CD_FILIAL"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' The table name passed here must match the one used in the DataMember lookup just
            ' below.
            Set_Data_Pesquisa(COMANDO, DS_PESQUISA, "TBL_USUARIOS_ACESSOS_FILIAIS", 0)

            BS_PESQUISA.DataSource = DS_PESQUISA
            BS_PESQUISA.DataMember = DS_PESQUISA.Tables("TBL_USUARIOS_ACESSOS_FILIAIS").TableName

            nav_Bar_Filial.BindingSource = BS_PESQUISA

            dgv_Filial.DataSource = BS_PESQUISA

            ' RowCount is read after binding, so it reflects the rows returned for this user.
            If dgv_Filial.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Filial.Rows(0).Selected = False
            End If

            Loading_Fim(False)
            Dim LINHAS_TOTAIS As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Picks the access grid for the selected tab by the tab's caption and stops early when that
    ''' grid has no rows. In that case st_Pesquisa keeps its previous text.
    ''' </summary>
    Private Sub Get_Campo_Pesquisa_Grid()
        Try
            ' Cases compare the caption text exactly, so renaming a tab breaks its match. A
            ' caption with no case falls through and sets the status to "Pronto." without any row
            ' check.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then
                        Exit Sub
                    End If
            End Select

            ' This line is reached only when the grid for the selected tab has rows, or when the
            ' caption matched no case.
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
