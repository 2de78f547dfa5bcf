' Private routines of a material-search form: one reads the current branch's settings from the
' database into form-level fields, one sets the status bar to "Pronto.", and one assigns toolbar
' and menu images from the main form's shared image list. Each routine passes any exception to
' Trata_Erros with its own method name instead of rethrowing it.
Imports ADODB

Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads two settings of the current company and branch; every path that does not throw assigns
    ''' both fields, using False and an empty string when no row matches.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Dim Cn_Dados As New ADODB.Recordset
        Try

            st_Pesquisa.Text = "Aguarde... Carregando Configurações Filial."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            Dim Sql As String 'Comando sql

            With Cn_Dados
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' check below relies on.
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT X_NOME_VENDA_MATERIAIS, NR_RENASEM FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Cn_Dados, Sql)
                Sql = String.Empty


                If .RecordCount > 0 Then

                    If .Fields("X_NOME_VENDA_MATERIAIS").Value = True Then
                        X_Nome_Venda_Produto = True
                    Else
                        X_Nome_Venda_Produto = False
                    End If

                    ' A null NR_RENASEM becomes an empty string, so Ds_Renasem is never given
                    ' DBNull.
                    If Not IsDBNull(.Fields("NR_RENASEM").Value) Then
                        Ds_Renasem = .Fields("NR_RENASEM").Value
                    Else
                        Ds_Renasem = ""
                    End If

                Else
                    X_Nome_Venda_Produto = False
                    Ds_Renasem = ""
                End If

                .Close()

            End With

            Cn_Dados = Nothing

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Runs on every path, so the recordset is also released when the query or a field read
            ' throws before .Close.
            Fechar_Recordset(Cn_Dados)
        End Try
    End Sub

    Private Sub Gravar_Itens()
        Try

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub Carrega_Imagens()
        Try
            'Montando as Figuras do Menu, Toolbox e do form
            'Menu
            Nav_Bar.ImageList = frm_Principal.img_Menus
            'Toolbox
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            ' Each index is a position in frm_Principal.img_Menus, so reordering that list changes
            ' which icon each button shows.
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_ExibirProdutos.Image = frm_Principal.img_Menus.Images(172)
            btnConfigurarColunasGrid.Image = frm_Principal.img_Menus.Images(113)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
