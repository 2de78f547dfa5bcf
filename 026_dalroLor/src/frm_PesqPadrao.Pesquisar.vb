Imports System.Reflection

Partial Public Class frm_PesqPadrao

    ' While Pesquisar asks btn_Informacao_Click which table stands behind the caller, the table and
    ' view it names are kept here instead of being shown.
    Private Buscando_Tabela As Boolean = False
    Private Tabela_Pesquisa As String = ""
    Private View_Pesquisa As String = ""

    ''' <summary>
    ''' The table description of btn_Informacao_Click. While Pesquisar looks up the caller's table it
    ''' only keeps the names; otherwise it shows the description as before.
    ''' </summary>
    Private Sub Informacao_Tabelas(ByVal Formulario As Form, Optional ByVal Tabela As String = "", Optional ByVal View As String = "")
        If Buscando_Tabela Then
            Tabela_Pesquisa = Tabela
            View_Pesquisa = View
            Exit Sub
        End If
        Procedures.Informacao_Tabelas(Formulario, Tabela, View)
    End Sub

    ''' <summary>
    ''' Lists the rows of the table that btn_Informacao_Click names for frm_Chamou (its SEL_ view when
    ''' it has one). Its first CD_ column fills CD_CODIGO and its first DS_/NM_ column DS_NOME; the
    ''' other columns stay as they are for the columns the caller's setup added. The text of txt_Texto
    ''' filters by code (cmb_Campos 0) or by name, "starts with" or "contains" (cmb_Metodo).
    ''' </summary>
    Private Sub Pesquisar()
        Try
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            Tabela_Pesquisa = "" : View_Pesquisa = ""
            Buscando_Tabela = True
            Try
                btn_Informacao_Click(Me, EventArgs.Empty)
            Finally
                Buscando_Tabela = False
            End Try

            Dim Origem As String = If(View_Pesquisa <> "", View_Pesquisa, Tabela_Pesquisa)
            If Origem = "" Then
                st_Pesquisa.Text = "Pesquisa não disponível para esta tela."
                Exit Sub
            End If
            If Not Origem.Contains(".") Then Origem = "DBO." & Origem

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim Colunas As DataTable = Tabela_Recordset(Executar_Consulta("SELECT TOP 0 * FROM " & Origem))
            Dim Campo_Codigo As String = Colunas.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).FirstOrDefault(Function(n) n.StartsWith("CD_", StringComparison.OrdinalIgnoreCase))
            Dim Campo_Nome As String = Colunas.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).FirstOrDefault(Function(n) n.StartsWith("DS_", StringComparison.OrdinalIgnoreCase) OrElse n.StartsWith("NM_", StringComparison.OrdinalIgnoreCase))
            If Campo_Codigo Is Nothing Then Campo_Codigo = Colunas.Columns(0).ColumnName
            If Campo_Nome Is Nothing Then Campo_Nome = Campo_Codigo

            Dim aSql As String = "SELECT " & Campo_Codigo & " AS CD_CODIGO, " & Campo_Nome & " AS DS_NOME, * FROM " & Origem
            Dim Valores As New List(Of Object)
            If Trim(txt_Texto.Text) <> "" Then
                If cmb_Campos.SelectedIndex <= 0 Then
                    aSql &= " WHERE " & Campo_Codigo & " = ?"
                    Valores.Add(CLng(Val(txt_Texto.Text)))
                Else
                    aSql &= " WHERE " & Campo_Nome & " LIKE ?"
                    Valores.Add(If(cmb_Metodo.SelectedIndex = 1, "%", "") & Trim(txt_Texto.Text) & "%")
                End If
            End If
            aSql &= " ORDER BY " & If(cmb_Campos.SelectedIndex <= 0, Campo_Codigo, Campo_Nome)

            Dim bs As New BindingSource With {.DataSource = Tabela_Recordset(Executar_Consulta(aSql, Valores.ToArray()))}
            Ordenar_Dados_Configuracao_Usuario(bs)
            Nav_Bar.BindingSource = bs
            dgv_Pesquisa.DataSource = bs
            If dgv_Pesquisa.RowCount > 0 Then dgv_Pesquisa.Focus()

            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the current row back: Codigo_Pesquisado / codigos_Pesquisados, the caller's field named
    ''' by frm_Nome's suffix (frm_Clientes_Regiao: frm_Clientes.txt_Regiao, its description into
    ''' lab_Regiao or lbl_Regiao; else the suffix without "_": DeclaracaoImportacaoView_Moeda: txtMoeda,
    ''' lblMoeda) and SelecionarConcluido; a multi-selection goes through Multi_Selecao.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.RowCount <= 0 OrElse dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
            If dgv_Pesquisa.SelectedRows.Count > 1 Then
                Multi_Selecao()
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            Dim Cd As String = Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("CD_CODIGO").Value)
            Dim Ds As String = Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("DS_NOME").Value)

            Variaveis.SelecionouRegistroPesquisa = True
            If IsNumeric(Cd) Then Variaveis.Codigo_Pesquisado = CLng(Cd)
            Variaveis.codigos_Pesquisados = Cd

            Dim Nome As String = If(frm_Nome, "")
            Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().
                Where(Function(f) f IsNot Me AndAlso f.Name <> "" AndAlso Nome.StartsWith(f.Name)).
                OrderByDescending(Function(f) f.Name.Length).FirstOrDefault()
            If Chamou IsNot Nothing AndAlso Nome.Length > Chamou.Name.Length Then
                Dim Sufixo As String = Nome.Substring(Chamou.Name.Length)
                Dim Campo() As Control = Chamou.Controls.Find("txt" & Sufixo, True)
                If Campo.Length = 0 Then Sufixo = Sufixo.Replace("_", "") : Campo = Chamou.Controls.Find("txt" & Sufixo, True)
                If Campo.Length > 0 Then
                    Campo(0).Text = Cd
                    For Each Prefixo As String In {"lab", "lbl"}
                        Dim Rotulos() As Control = Chamou.Controls.Find(Prefixo & Sufixo, True)
                        If Rotulos.Length > 0 Then Rotulos(0).Text = Ds : Exit For
                    Next
                    Provider_Erro(frm_Principal.ErrorProvider, Campo(0), "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                End If
            End If

            RaiseEvent SelecionarConcluido(New Dictionary(Of String, String) From {{"cod", Cd}, {"desc", Ds}})
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
