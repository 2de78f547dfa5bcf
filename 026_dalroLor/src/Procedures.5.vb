' Loads per-branch tax-substitution registrations and accounting period settings into shared
' lists, and stores and restores DataGridView column layouts for each form in
' TBL_CONFIGURACOES_GRID_PESQUISAS. The methods share module state: the lists, the company,
' branch, user and group codes, and the status label on frm_Principal.
' Get_Configuracoes_Pesquisa_Grid checks whether a saved layout exists and then calls
' Configura_Colunas_Pesquisa_XML. That method gathers the form's grids, inserts a layout row or
' re-saves an outdated one, and loads stored layouts back into the grids. ConfigurarColunasGrid
' opens a configuration screen and reapplies the layout afterwards.
Imports System.IO
Imports System.Reflection
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoNps
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Net.Http

Partial Module Procedures
    ''' <summary>
    ''' Replaces the shared list with a new one holding one entry per view row for the current
    ''' Codigo_Empresa and Codigo_Filial. The list is created before the query, so after an error it
    ''' is empty or partly filled, and Trata_Erros reports the message with the method name.
    ''' </summary>
    Sub Carrega_Inscricao_Estadual_ST_Filial()
        Try
            Lista_Inscricao_Substituto_Tributario_Filial = New List(Of Inscricao_Substituto_Tributario_Filial)
            Lista_Inscricao_Substituto_Tributario_Filial.Clear()
            Dim Registro As New ADODB.Recordset
            Dim Sql As String = ""
            ' Setting the status text and then calling DoEvents lets the label repaint before the
            ' query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Inscrições ST da Filial."
            System.Windows.Forms.Application.DoEvents()
            Registro.ActiveConnection = ConexaoBd.CnBanco
            ' CursorLocation 3 is the ADO client-side cursor, which makes RecordCount return the
            ' real row count that the check below depends on.
            Registro.CursorLocation = 3
            If Registro.State = 1 Then Registro.Close()
            Sql = "Select * FROM DBO.SEL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO " &
                    "WHERE CD_EMPRESA = " & Codigo_Empresa & " And CD_FILIAL = " & Codigo_Filial

            Registro.Open(Sql, , 2, 2)
            Sql = String.Empty
            ' With no rows the loop is skipped and the list stays empty.
            If Registro.RecordCount > 0 Then
                Do While Not Registro.EOF
                    Lista_Inscricao_Substituto_Tributario_Filial.Add(New Inscricao_Substituto_Tributario_Filial With {
                                                    .Cd_Empresa = Registro.Fields("CD_EMPRESA").Value,
                                                    .Cd_Filial = Registro.Fields("CD_FILIAL").Value,
                                                    .Cd_Estado = Registro.Fields("CD_ESTADO").Value,
                                                    .Cd_Item = Registro.Fields("CD_ITEM").Value,
                                                    .Ds_UF = Registro.Fields("DS_UF").Value,
                                                    .Nr_IE = Registro.Fields("NR_IE").Value})
                    Registro.MoveNext()
                Loop
            End If
            Registro = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has no WHERE clause, so it loads the period settings of every company and branch, not only
    ''' the current ones.
    ''' </summary>
    Sub Carrega_Periodo_Fechamento_Contabil()
        Try
            Lista_Fechamento_Periodo_Contabil = New List(Of Fechamento_Periodo_Contabil)
            Lista_Fechamento_Periodo_Contabil.Clear()
            Dim Registro As New ADODB.Recordset
            Dim Sql As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Verificando Períodos de Fechamento Contábil."
            System.Windows.Forms.Application.DoEvents()
            Registro.ActiveConnection = ConexaoBd.CnBanco
            Registro.CursorLocation = 3
            If Registro.State = 1 Then Registro.Close()
            Sql = "SELECT CD_EMPRESA, CD_FILIAL, X_PERIODO_FECHADO, DT_FIM, DT_INICIO  FROM dbo.SEL_CONFIGURACOES_PERIODO_CONTABIL "
            Registro.Open(Sql, , 2, 2)
            Sql = String.Empty
            If Registro.RecordCount > 0 Then
                Do While Not Registro.EOF
                    Lista_Fechamento_Periodo_Contabil.Add(New Fechamento_Periodo_Contabil With {
                                                    .Cd_Empresa = Registro.Fields("CD_EMPRESA").Value,
                                                    .Cd_Filial = Registro.Fields("CD_FILIAL").Value,
                                                    .X_Periodo_Fechado = Registro.Fields("X_PERIODO_FECHADO").Value,
                                                    .Dt_Fim = Registro.Fields("DT_FIM").Value,
                                                    .Dt_Inicio = Registro.Fields("DT_INICIO").Value})
                    Registro.MoveNext()
                Loop
            End If
            Registro = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Guards against a grid whose columns are all hidden. For example, if all 3 columns have
    ''' Visible = False, all three are shown again. If any column is visible, or the grid has no
    ''' columns, nothing changes.
    ''' </summary>
    Sub Verifica_Colunas_Grid_Extras_Pesquisas(Grid As DataGridView)
        Try
            Dim X_Coluna_Visivel As Boolean = False
            Dim i As Integer
            For i = 0 To Grid.Columns.Count - 1
                If Grid.Columns(i).Visible = True Then
                    X_Coluna_Visivel = True
                End If
            Next
            If X_Coluna_Visivel = False Then
                For i = 0 To Grid.Columns.Count - 1
                    Grid.Columns(i).Visible = True
                Next
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing and returns False unless Nr_Configuracao_Colunas_Pesquisas is 1. The result
    ''' shows whether a matching row with NR_COLUNAS &gt; 0 existed before the layout call below,
    ''' which may insert one.
    ''' </summary>
    Private Function Get_Configuracoes_Pesquisa_Grid(Formulario As Form, Optional X_Configurar_Grupo As Boolean = False) As Boolean
        Dim X_Registro_Encontrado As Boolean = False
        If Nr_Configuracao_Colunas_Pesquisas = 1 Then
            Dim Sql As String = ""
            ' A group filter is used only when group mode is requested and Cod_Grupo_Usuario is
            ' numeric; otherwise the user filter is used. Configura_Colunas_Pesquisa_XML follows
            ' the same rule, so the count checks the same rows that it later reads or writes.
            If X_Configurar_Grupo Then
                If IsNumeric(Cod_Grupo_Usuario) Then
                    Sql = " AND (CD_GRUPO_USUARIO = " & Cod_Grupo_Usuario & ") "
                Else
                    Sql = " AND (CD_CODUSUARIO = " & Codigo_Usuario & ") "
                End If
            Else
                Sql = " AND (CD_CODUSUARIO = " & Codigo_Usuario & ") "
            End If
            Try
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo Configuração de Colunas."
                System.Windows.Forms.Application.DoEvents()
                If Busca_Count("TBL_CONFIGURACOES_GRID_PESQUISAS",
                               "(DS_FORM_PESQUISA = '" & Formulario.Name & "')" & _
                               " AND (NR_COLUNAS > 0)" & _
                               " AND (DS_APLICACAO IS NULL) " & Sql) > 0 Then
                    X_Registro_Encontrado = True
                End If
                ' Runs whether or not a row was found, because the zero-count case is where the
                ' first layout row gets created.
                Configura_Colunas_Pesquisa_XML(Formulario, False, X_Configurar_Grupo)
            Catch ex As Exception
                Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            End Try
        End If
        Get_Configuracoes_Pesquisa_Grid = X_Registro_Encontrado

    End Function

    ''' <summary>
    ''' Finds grids in only four layouts: directly on the form, inside a Panel, inside a TabControl
    ''' page, or inside a Panel's TabControl page. Grids nested deeper are not found. Matching uses
    ''' TypeName, so only controls whose runtime class is exactly DataGridView are collected. Each
    ''' collected grid gets an 8pt Tahoma header font.
    ''' </summary>
    Sub Configura_Colunas_Pesquisa_XML(Formulario As Form, X_Primeira_Configuracao As Boolean, Optional X_Configurar_Grupo As Boolean = False)
        Try
            Formulario_Pesquisa = Formulario
            System.Windows.Forms.Application.DoEvents()
            Dim Objeto As New SaveDataGridView
            Dim xLista As New List(Of DataGridView)
            Dim Sql As String = ""
            If X_Configurar_Grupo Then
                If IsNumeric(Cod_Grupo_Usuario) Then
                    Sql = " AND (CD_GRUPO_USUARIO = " & Cod_Grupo_Usuario & ") "
                End If
            End If
            ' Falls back to the current user's filter when group mode was not requested or the
            ' group code is not numeric.
            If Trim(Sql) = "" Then
                Sql = Sql & " AND (CD_CODUSUARIO = " & Codigo_Usuario & ") "
            End If
            For Each control In Formulario.Controls
                If TypeName(control) = "Panel" Then
                    For Each control2 In CType(control, Object).Controls
                        If TypeName(control2) = "TabControl" Then
                            For Each control3 In CType(control2, Object).Controls
                                If TypeName(control3) = "TabPage" Then
                                    For Each control4 In CType(control3, Object).Controls
                                        If TypeName(control4) = "DataGridView" Then
                                            CType(control4, Object).ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Regular)
                                            xLista.Add(control4)
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
                If TypeName(control) = "TabControl" Then
                    For Each control2 In CType(control, Object).Controls
                        If TypeName(control2) = "TabPage" Then
                            For Each control3 In CType(control2, Object).Controls
                                If TypeName(control3) = "DataGridView" Then
                                    CType(control3, Object).ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Regular)
                                    xLista.Add(control3)
                                End If
                            Next
                        End If
                    Next
                End If

                If TypeName(control) = "Panel" Then
                    For Each control2 In CType(control, Object).Controls
                        If TypeName(control2) = "DataGridView" Then
                            CType(control2, Object).ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Regular)
                            xLista.Add(control2)
                        End If
                    Next
                End If

                If TypeName(control) = "DataGridView" Then
                    CType(control, Object).ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Regular)
                    xLista.Add(control)
                End If
            Next
            If xLista.Count > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações da Colunas."
                System.Windows.Forms.Application.DoEvents()
                Dim Registro As New ADODB.Recordset
                Try
                ' The total column count across all collected grids is the layout's signature. For
                ' example, grids with 5 and 3 columns give 8, and the stored layout is rebuilt
                ' when NR_COLUNAS no longer equals 8.
                Dim X_Nr_Colunas As Integer = 0
                Dim Sql_Consulta As String = ""
                For i As Integer = 0 To xLista.Count - 1
                    X_Nr_Colunas = X_Nr_Colunas + xLista.Item(i).Columns.Count
                Next
                Registro.ActiveConnection = ConexaoBd.CnBanco
                Registro.CursorLocation = 3
                Sql_Consulta = "SELECT * FROM DBO.TBL_CONFIGURACOES_GRID_PESQUISAS WHERE (DS_FORM_PESQUISA = '" & Formulario.Name & "') AND (DS_APLICACAO IS NULL)" & Sql
                Registro.Open(Sql_Consulta, , 2, 2)
                Sql_Consulta = String.Empty
                ' No saved layout exists yet, so a new row is inserted holding the bytes Salvar
                ' produces from the grids' current state. On this path Carregar is not called, so
                ' the grids keep the layout they already have.
                If Registro.RecordCount <= 0 Then
                    Registro.AddNew()
                    Dim X_Stream_XML As Byte() = Objeto.Salvar(xLista, False, Nothing).GetBuffer
                    Registro.Fields("CD_CODUSUARIO").Value = Codigo_Usuario
                    Registro.Fields("NR_COLUNAS").Value = CDbl(X_Nr_Colunas)
                    Registro.Fields("DS_FORM_PESQUISA").Value = Formulario.Name
                    Registro.Fields("IM_CONFIGURACAO").Value = X_Stream_XML

                    ' Sql always holds one filter by this point, so the group code is stored
                    ' whenever Cod_Grupo_Usuario is numeric.
                    If IsNumeric(Cod_Grupo_Usuario) Then
                        If Trim(Sql) <> "" Then
                            Registro.Fields("CD_GRUPO_USUARIO").Value = Cod_Grupo_Usuario
                        End If
                    End If

                    Registro.Update()
                Else
                    ' The row is re-saved when the column count changed or when the caller asks
                    ' for a first configuration. The stored bytes are passed as a stream together
                    ' with the current grids.
                    If Not CDbl(Registro.Fields("NR_COLUNAS").Value) = X_Nr_Colunas Or X_Primeira_Configuracao Then
                        Dim Igm As Byte() = Registro.Fields("IM_CONFIGURACAO").Value
                        Dim MS As New System.IO.MemoryStream(Igm, 0, Igm.Length)
                        Dim X_Stream_XML As Byte() = Objeto.Salvar(xLista, True, MS).GetBuffer

                        Registro.Fields("NR_COLUNAS").Value = CDbl(X_Nr_Colunas)
                        Registro.Fields("IM_CONFIGURACAO").Value = X_Stream_XML
                        Registro.Update()
                        ' Requery refreshes the recordset so the read that follows uses the value
                        ' just written.
                        Registro.Requery()
                    End If
                    ' Every time a saved row exists, its stored layout is loaded back into the
                    ' collected grids.
                    Dim Igm2 As Byte() = Registro.Fields("IM_CONFIGURACAO").Value
                    Dim MS2 As New System.IO.MemoryStream(Igm2, 0, Igm2.Length)
                    Objeto.Carregar(xLista, MS2, True)
                    MS2.Close()
                    MS2 = Nothing
                End If
                Finally
                    ' State 1 means open and a nonzero EditMode means an edit is pending.
                    ' Cancelling it here keeps a failed AddNew or Update from being left pending
                    ' before the recordset is closed.
                    If Registro.State = 1 AndAlso Registro.EditMode <> 0 Then Registro.CancelUpdate()
                    Fechar_Recordset(Registro)
                    Registro = Nothing
                End Try
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the shared frm_Nome and NomeGridConfigurarColunas before showing the search-column
    ''' screen or the grid-column screen. The layout is reapplied only if
    ''' SalvouConfiguracaoColunasGrid is true once Centra_Pesquisa_Sem_Maximizar returns.
    ''' </summary>
    Public Sub ConfigurarColunasGrid(NomeFormulario As String, Grid As DataGridView, FormularioPesquisa As Boolean)
        frm_Nome = NomeFormulario
        NomeGridConfigurarColunas = Grid.Name
        If FormularioPesquisa Then
            Centra_Pesquisa_Sem_Maximizar(frm_Usuarios_Configuracao_Pesquisas)
        Else
            Centra_Pesquisa_Sem_Maximizar(frm_Usuarios_Configuracao_Grid)
        End If
        If SalvouConfiguracaoColunasGrid Then
            ConfigurarExibicaoColunasGrid(NomeFormulario, Grid, FormularioPesquisa)
        End If
    End Sub

End Module
