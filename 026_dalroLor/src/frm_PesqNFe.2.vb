' Code-behind for the NF-e search form: it assigns toolbar images from the main form's shared
' image list and runs a search across three note sources. Pesquisar builds one filter from the
' chosen field and typed text, applies it to each of the three SELECTs in a UNION, and binds the
' result to both the navigator bar and the grid through one BindingSource. Errors in either
' routine go to Trata_Erros, tagged with the current method's name.
Imports System.Reflection

Partial Public Class frm_PesqNFe
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try
            ' Carrego as Imagens do Sistema para serem utilizadas Posteriormente
            Nav_Bar.ImageList = frm_Principal.img_Menus
            ' The indexes refer to positions in frm_Principal.img_Menus, so reordering that list
            ' changes these icons.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Pesquisar()
        Try
            Dim BindingSrc As New BindingSource
            Dim ds_Dados As New DataSet
            Dim Filtro As String
            Dim strSQL As String

            ' frm_Chamou falls back to frm_Nome when empty, so it holds a value before the filter
            ' and query helpers run.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            ' Verifico se a Combo de Pesquisa está Selecionada.
            If Not Get_Texto_Pesquisa(txt_Texto, False) Then
                Return
            Else
                ' The base condition keeps the filter valid when the text is empty and more
                ' clauses are appended.
                Filtro = "(NR_DOCUMENTO > 0)"
                If Trim(txt_Texto.Text) <> "" Then
                    ' Veirifico se a Pesquisa é por Código.
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            ' Val keeps the leading number, so "123abc" gives NR_DOCUMENTO =123,
                            ' while "abc" gives 0, which the > 0 clause then excludes.
                            Filtro &= " AND (NR_DOCUMENTO =" & CLng(Val(txt_Texto.Text)) & ")"
                        Case 1
                            ' Quotes are doubled so the text stays inside the SQL literal, and the
                            ' trailing % makes this a prefix match on the key.
                            Filtro &= " AND (NR_CHAVE_NFE Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                    End Select
                End If
            End If

            Filtro = Filtro_Binding_Source_Pesquisa(Filtro)

            ' Cria a String do BD... Para NFV + NFO + NFE
            strSQL =
                "SELECT 'NFV' AS DS_ORIGEM, DS_CLIENTE AS DS_ENTIDADE,    DT_EMISSAO, NR_DOCUMENTO, NR_CHAVE_NFE, CD_LANCAMENTO" & " FROM DBO.SEL_NOTAS_FATURAMENTO           WHERE (" & Filtro & ") AND LEN(NR_CHAVE_NFE) = 44 " &
                "UNION " &
                "SELECT 'NFO' AS DS_ORIGEM, DS_ENTIDADE,                  DT_EMISSAO, NR_DOCUMENTO, NR_CHAVE_NFE, CD_NOTA CD_LANCAMENTO" & " FROM DBO.SEL_NOTAS_EMITIDAS              WHERE (" & Filtro & ") AND LEN(NR_CHAVE_NFE) = 44 " &
                "UNION " &
                "SELECT 'NFE' AS DS_ORIGEM, DS_FORNECEDOR AS DS_ENTIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CHAVE_NFE, CD_ENTRADA CD_LANCAMENTO" &
                " FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA" & vbTab & "WHERE (" & Filtro & ") AND LEN(NR_CHAVE_NFE) = 44 " &
                "ORDER BY NR_DOCUMENTO"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            Loading_Inicia(False)
            Set_Data_Pesquisa(strSQL, ds_Dados, CStr(0), 0)

            BindingSrc.DataSource = ds_Dados
            ' If no table was filled, Tables(0) throws and the Catch reports it.
            BindingSrc.DataMember = ds_Dados.Tables(0).TableName
            Ordenar_Dados_Configuracao_Usuario(BindingSrc)

            Nav_Bar.BindingSource = BindingSrc
            dgv_Pesquisa.DataSource = BindingSrc

            ' The count is checked after binding, so it reflects the rows the grid shows.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)

            Filtro = String.Empty
            strSQL = String.Empty

            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
