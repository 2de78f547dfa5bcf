' Holds a per-user permission record and a helper that stores and restores DataGridView column
' layouts as XML. Salvar turns the live grids into a List(Of Grid_DataGridView) and serializes it
' into a MemoryStream. It builds that list from each grid's visible columns, or by refreshing a
' previously saved configuration, or both. Salvar_Grid serializes an already built list the same
' way. Carregar reads such a stream back and applies each saved column's display index, width and
' visibility to the grid and column with the same Name. Grids and columns are matched only by
' Name, and exceptions are handed to Trata_Erros instead of being rethrown.
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' Property bag with no logic of its own; values are only stored and read.
''' </summary>
Public Class Permissoes_Usuarios
    Public Property X_Acesso As Boolean
    Public Property X_Visualizar As Boolean
    Public Property X_Excluir As Boolean
    Public Property X_Alterar As Boolean
    Public Property X_Incluir As Boolean
    Public Property Ds_Nomeform As String
    Public Property Cd_Codusuario As Integer
    Public Property X_Oculta_Pesquisa As Boolean
    Public Property X_Metodo As Boolean
    Public Property Cd_Campo As Integer
    Public Property X_Habilita_Campos As Boolean
    Public Property Cd_Modulo As Integer
    Public Property Ds_Formulario As String
    Public Property Cd_Grupo As Integer
    Public Property Nr_Dias_Alterar_Dados As Integer
    Public Property Ds_Campo_Ordenar As String
    Public Property Cd_Empresa As Integer
    Public Property Cd_Filial As Integer
    Public Property Cd_Formulario As Integer
End Class

''' <summary>
''' Has no fields, so every method works only on its arguments and one instance can serve any number
''' of forms.
''' </summary>
Public NotInheritable Class SaveDataGridView

    ''' <summary>
    ''' The stream is read from its current Position, so a stream just written by Salvar or
    ''' Salvar_Grid must be rewound to 0 first, or deserialization throws and the error goes to
    ''' Trata_Erros.
    ''' </summary>
    Sub Carregar(dgv As List(Of DataGridView), ms As MemoryStream, Ocultar_Todos As Boolean)

        Try

            Dim Dados_Grid As New XmlSerializer(GetType(List(Of Grid_DataGridView)))
            Dim grid As New List(Of Grid_DataGridView)

            grid = Dados_Grid.Deserialize(ms)


            For i = 0 To grid.Count - 1

                ' Saved entries and live grids are paired by Name and only the first match of each
                ' is used; saved grids with no live counterpart are skipped.
                Dim Grid_tb As IEnumerable(Of Grid_DataGridView) = From tg As Grid_DataGridView In grid Where tg.Name = grid(i).Name

                Dim Datagridview As IEnumerable(Of DataGridView) = From td As DataGridView In dgv Where td.Name = grid(i).Name

                'Ocultar o numero de colunas conforme o gravado.
                If Grid_tb.Count > 0 AndAlso Datagridview.Count > 0 Then
                    If Grid_tb(0).Name = Datagridview(0).Name Then
                        ' Hiding every column first keeps columns absent from the saved list
                        ' hidden; without it they keep whatever state they had.
                        If Ocultar_Todos Then
                            For a = 0 To Datagridview(0).Columns.Count - 1
                                Datagridview(0).Columns(a).Visible = False
                            Next
                        End If
                        For z = 0 To Grid_tb(0).Columns.Count - 1

                            ' Re-querying by the column's own name makes duplicate saved names
                            ' resolve to the first saved column with that name.
                            Dim Col As IEnumerable(Of Column_DataGridView) = From tg As Column_DataGridView In Grid_tb(0).Columns Where tg.Name = Grid_tb(0).Columns(z).Name

                            ' The columns are typed as Object here, so the property reads and
                            ' writes below are late-bound.
                            Dim pos As IEnumerable(Of Object) = From tg In Datagridview(0).Columns Where tg.Name = Col(0).Name

                            If pos.Count > 0 Then
                                ' Clamped to the last valid index: a saved index of 7 on a grid
                                ' with 5 columns becomes 4.
                                pos(0).DisplayIndex = Math.Min(Col(0).DisplayIndex, Datagridview(0).Columns.Count - 1)
                                pos(0).Width = Col(0).Width
                                pos(0).Visible = Col(0).Visible
                            End If

                        Next
                    End If
                End If

            Next


        Catch ex As Exception
            ' The layout may be left partly applied when an exception stops the loop midway.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing if an exception is caught; otherwise the returned stream is positioned at
    ''' its end.
    ''' </summary>
    Function Salvar(dgv As List(Of DataGridView), X_Recuperou_Dados_Tabela_Anterior As Boolean, Optional Configuracao_Grid_Atual As MemoryStream = Nothing) As MemoryStream
        Try

            Dim Configuracao_Grid_Alterada As MemoryStream
            Dim Col_Alterar As New List(Of Column_DataGridView)
            Dim grid_Alterados As New List(Of Grid_DataGridView)

            ' When False, a fresh snapshot is built from the live grids.
            If X_Recuperou_Dados_Tabela_Anterior = False Then

                For i = 0 To dgv.Count - 1

                    'Carrega as Colunas
                    For C = 0 To dgv(i).Columns.Count - 1

                        Dim X_Coluna_Alterar As New Column_DataGridView
                        X_Coluna_Alterar.Name_Grid = dgv(i).Name
                        X_Coluna_Alterar.Name = dgv(i).Columns(C).Name
                        X_Coluna_Alterar.HeaderText = dgv(i).Columns(C).HeaderText
                        X_Coluna_Alterar.DataPropertyName = dgv(i).Columns(C).DataPropertyName
                        X_Coluna_Alterar.DisplayIndex = dgv(i).Columns(C).DisplayIndex
                        X_Coluna_Alterar.Width = dgv(i).Columns(C).Width
                        X_Coluna_Alterar.Visible = dgv(i).Columns(C).Visible

                        ' Hidden columns are not stored, so Carregar with Ocultar_Todos leaves
                        ' them hidden.
                        If dgv(i).Columns(C).Visible Then

                            Col_Alterar.Add(X_Coluna_Alterar)

                        End If

                    Next

                    Dim X_Grid_Alterar As New Grid_DataGridView
                    X_Grid_Alterar.Name = dgv(i).Name
                    X_Grid_Alterar.Columns = Col_Alterar

                    grid_Alterados.Add(X_Grid_Alterar)

                    ' A new list per grid keeps each grid from sharing the previous grid's column
                    ' list.
                    Col_Alterar = New List(Of Column_DataGridView)

                Next

            End If

            ' Configuracao_Grid_Atual is read from its current Position; grids in dgv without a
            ' saved entry are left out of this part of the result.
            If Not Configuracao_Grid_Atual Is Nothing Then

                Dim Config_Atual As New List(Of Grid_DataGridView)
                Dim Dados_Grid As New XmlSerializer(GetType(List(Of Grid_DataGridView)))
                'recupera os dados do grid da configuração do usuario
                Config_Atual = Dados_Grid.Deserialize(Configuracao_Grid_Atual)

                For i = 0 To dgv.Count - 1

                    ' Looks the grid up by name, so when two grids share a name only the first is
                    ' used.
                    Dim Datagridview As IEnumerable(Of DataGridView) = From td As DataGridView In dgv Where td.Name = dgv(i).Name

                    Dim Grid_Config As IEnumerable(Of Grid_DataGridView) = From tg As Grid_DataGridView In Config_Atual Where tg.Name = dgv(i).Name

                    If Datagridview.Count > 0 AndAlso Grid_Config.Count > 0 Then

                        'carrega as colunas 
                        For C = 0 To Datagridview(0).Columns.Count - 1

                            Dim col As IEnumerable(Of Object) = Datagridview(0).Columns.Cast(Of Object)().Where(Function(tg) tg.Name = Datagridview(0).Columns(C).Name)

                            Dim pos_atual As IEnumerable(Of Column_DataGridView) = From tg As Column_DataGridView In Grid_Config(0).Columns Where tg.Name = col(0).Name

                            'Ajustar o Datagridview para a sua configurção atual.
                            If pos_atual.Count > 0 Then
                                ' Only width and visibility are refreshed; the saved DisplayIndex
                                ' and header are kept as stored.
                                pos_atual(0).Width = col(0).Width
                                pos_atual(0).Visible = col(0).Visible
                            ElseIf col(0).Visible = True Then

                                'adiciona colunas novas se for incluir ao grid
                                Dim X_Coluna_Add As New Column_DataGridView
                                X_Coluna_Add.Name_Grid = Datagridview(0).Name
                                X_Coluna_Add.Name = col(0).Name
                                X_Coluna_Add.HeaderText = col(0).HeaderText
                                X_Coluna_Add.DataPropertyName = col(0).DataPropertyName
                                X_Coluna_Add.DisplayIndex = col(0).DisplayIndex
                                X_Coluna_Add.Width = col(0).Width
                                X_Coluna_Add.Visible = col(0).Visible

                                Col_Alterar.Add(X_Coluna_Add)

                            End If

                        Next

                        'Adiciona colunas nova ao grid
                        If Col_Alterar.Count > 0 Then
                            For z = 0 To Col_Alterar.Count - 1
                                ' New columns are stored with Visible False, so Carregar hides
                                ' them on the next load.
                                Col_Alterar(z).Visible = False
                                Grid_Config(0).Columns.Add(Col_Alterar(z))
                            Next
                        End If

                        Col_Alterar = New List(Of Column_DataGridView)
                        ' The deserialized saved entry itself, now updated, goes into the result.
                        grid_Alterados.Add(Grid_Config(0))

                    End If

                Next

            End If

            'Salva novo Numero de colunas que devem ser ocultadas
            Configuracao_Grid_Alterada = New MemoryStream()
            Dim Dados_Grid_Alterados As New XmlSerializer(GetType(List(Of Grid_DataGridView)))
            Dados_Grid_Alterados.Serialize(Configuracao_Grid_Alterada, grid_Alterados)

            Return Configuracao_Grid_Alterada

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Serializes the given list unchanged; like Salvar, it returns Nothing on error and otherwise
    ''' a stream positioned at its end.
    ''' </summary>
    Function Salvar_Grid(grids As List(Of Grid_DataGridView)) As MemoryStream
        Try

            Dim Configuracao_Grid_Alterada As New MemoryStream

            Dim Dados_Grid_Alterados As New XmlSerializer(GetType(List(Of Grid_DataGridView)))
            Dados_Grid_Alterados.Serialize(Configuracao_Grid_Alterada, grids)

            Return Configuracao_Grid_Alterada

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Function


End Class
