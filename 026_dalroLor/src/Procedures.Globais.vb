Imports System.Reflection

Partial Public Module Procedures

#Region "ABERTURA DE TELAS"

    ''' <summary>
    ''' Confere a permissão do usuário para a tela. Sem registro da tela e com Cod_Modulo maior que 0 a
    ''' tela é cadastrada (Verifica_Modulo) e a permissão é lida de novo; sem registro avisa que o
    ''' programa não está cadastrado; sem X_ACESSO recusa. Get_Permissao_Usuario já marca o título
    ''' "SOMENTE LEITURA" quando o usuário não pode incluir, alterar nem excluir.
    ''' </summary>
    Private Function Verifica_Permissao_Tela(ByVal Form_Filho As Form, ByVal Cod_Modulo As Long) As Boolean

        Dim Rst_PermisForms As ADODB.Recordset = Nothing

        Get_Permissao_Usuario(Rst_PermisForms, Form_Filho)

        If Rst_PermisForms.RecordCount = 0 And Cod_Modulo > 0 Then

            'VERIFICA SE O FORM É CADASTRADO
            Verifica_Modulo(Form_Filho, Cod_Modulo)

            'BUSCA PERMISSÕES
            Get_Permissao_Usuario(Rst_PermisForms, Form_Filho)

        End If

        If Rst_PermisForms.RecordCount = 0 Then

            MsgBox("PROGRAMA NÃO CADASTRADO." & vbNewLine & vbNewLine &
                   "Nome da Tela: " & Form_Filho.Text & vbNewLine &
                   "Nome do Programa: " & Form_Filho.Name, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."
            Return False

        End If

        If Rst_PermisForms.Fields("X_ACESSO").Value = False Then

            MsgBox("USUÁRIO SEM PERMISSÃO DE ACESSO A ESSE PROGRAMA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."
            Rst_PermisForms.Close()
            Return False

        End If

        Rst_PermisForms.Close()
        Rst_PermisForms = Nothing
        Return True

    End Function

    ''' <summary>
    ''' Abre a tela como filha do formulário principal, maximizada, depois de conferir a permissão do
    ''' usuário (Cod_Modulo maior que 0 cadastra a tela que ainda não existe).
    ''' </summary>
    Public Sub CentraMDIFilho(ByVal Form_Pai As Form, ByVal Form_Filho As Form, Optional ByVal Cod_Modulo As Long = 0)
        Try

            Set_Botao_Configura_Coluna_Grid(Form_Filho)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões do Módulo."
            Application.DoEvents()

            If Not Verifica_Permissao_Tela(Form_Filho, Cod_Modulo) Then Exit Sub

            Form_Filho.MdiParent = Form_Pai
            Form_Filho.AutoScroll = True
            Form_Filho.KeyPreview = True
            Form_Filho.WindowState = FormWindowState.Maximized

            If Form_Filho.WindowState = FormWindowState.Minimized Then
                Form_Filho.WindowState = FormWindowState.Normal
            Else
                Form_Filho.Show()
            End If
            Form_Filho.BringToFront()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Abre a tela por cima da que chamou (diálogo centrado), com a mesma conferência de permissão de
    ''' CentraMDIFilho.
    ''' </summary>
    Public Sub CentraMDIFilho_Modal(ByVal Form_Filho As Form, Optional ByVal Cod_Modulo As Long = 0)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões do Módulo."
            Application.DoEvents()

            If Not Verifica_Permissao_Tela(Form_Filho, Cod_Modulo) Then Exit Sub

            Form_Filho.Icon = frm_Principal.Icon
            Form_Filho.ShowInTaskbar = False
            Form_Filho.AutoScroll = True
            Form_Filho.KeyPreview = True
            Form_Filho.StartPosition = FormStartPosition.CenterScreen

            frm_Principal.st_Status.Text = "Pronto."
            Form_Filho.ShowDialog()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Abre uma tela de relatório compartilhada por várias entradas do menu: Ds_Nome_Formulario vira o
    ''' Name da tela (é por ele que a permissão é conferida e que o relatório escolhe o que emitir) e
    ''' Ds_Titulo o título. Ds_Grupo e Ds_SubGrupo dizem onde o relatório fica no menu.
    ''' </summary>
    Public Sub CentraMDIFilho_Relatorio(ByVal Form_Pai As Form, ByVal Form_Filho As Form, ByVal Ds_Nome_Formulario As String, ByVal Ds_Titulo As String,
                                        ByVal Ds_Grupo As String, ByVal Ds_SubGrupo As String, Optional ByVal Cod_Modulo As Long = 0)
        Try
            Form_Filho.Name = Ds_Nome_Formulario
            Form_Filho.Text = Ds_Titulo
            CentraMDIFilho(Form_Pai, Form_Filho, Cod_Modulo)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Abre a tela de detalhe por cima da que chamou e só volta quando ela é fechada (quem chama lê o
    ''' que ela deixou em seguida), com a mesma conferência de permissão de CentraMDIFilho.
    ''' </summary>
    Public Sub Centra_Detalhamento(ByVal Formulario As Form, Optional ByVal Cod_Modulo As Long = 0)
        Abrir_Detalhamento(Formulario, Cod_Modulo, True)
    End Sub

    Public Sub Centra_Detalhamento_Sem_Maximizar(ByVal Formulario As Form, Optional ByVal Cod_Modulo As Long = 0)
        Abrir_Detalhamento(Formulario, Cod_Modulo, False)
    End Sub

    Private Sub Abrir_Detalhamento(ByVal Formulario As Form, ByVal Cod_Modulo As Long, ByVal X_Maximizar As Boolean)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões do Módulo."
            Application.DoEvents()

            If Not Verifica_Permissao_Tela(Formulario, Cod_Modulo) Then Exit Sub

            Formulario.Icon = frm_Principal.Icon
            Formulario.ShowInTaskbar = False
            Formulario.MinimizeBox = False
            Formulario.AutoScroll = True
            Formulario.KeyPreview = True
            If X_Maximizar Then
                Formulario.WindowState = FormWindowState.Maximized
            Else
                Formulario.StartPosition = FormStartPosition.CenterScreen
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Formulario.ShowDialog()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

#End Region

#Region "CAMPOS DA TELA"

    ''' <summary>
    ''' Tipo 1 libera os campos de digitação da tela para edição; Tipo 2 deixa a tela toda em modo
    ''' leitura. Barras de ferramentas, menus e rótulos não mudam (os botões ficam com Controla_Botoes).
    ''' </summary>
    Public Sub Habilita_Campo(ByVal Tipo As Byte, ByVal Formulario As Control)
        Try
            For Each Campo As Control In Formulario.Controls

                If TypeOf Campo Is ToolStrip Then Continue For

                If TypeOf Campo Is TextBoxBase OrElse TypeOf Campo Is ComboBox OrElse TypeOf Campo Is CheckBox OrElse
                   TypeOf Campo Is RadioButton OrElse TypeOf Campo Is DateTimePicker OrElse TypeOf Campo Is NumericUpDown OrElse
                   TypeOf Campo Is ListBox Then
                    Campo.Enabled = (Tipo = 1)
                ElseIf Campo.HasChildren Then
                    Habilita_Campo(Tipo, Campo)
                End If

            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrato da tela para o log de alterações (Grava_Vetor_Dados_Tela): uma entrada por campo de
    ''' digitação, na ordem dos controles, no formato valor & "Separa_Nome_Campo" & nome do controle,
    ''' mais o código do registro (lbl_Cod, lbl_ID). O vetor tem 501 posições; as que sobram ficam vazias.
    ''' </summary>
    Public Function Carrega_Vetor_Dados_Tela(ByVal Formulario As Form) As String()
        Dim Vetor_Dados(500) As String
        Try
            Dim i_Controle As Integer = 0
            Carrega_Vetor_Controles(Formulario, Vetor_Dados, i_Controle)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
        End Try
        Return Vetor_Dados
    End Function

    Private Sub Carrega_Vetor_Controles(ByVal Pai As Control, ByVal Vetor_Dados As String(), ByRef i_Controle As Integer)
        For Each Campo As Control In Pai.Controls
            If i_Controle > Vetor_Dados.Length - 1 Then Exit Sub

            Dim Valor As String = Nothing
            If TypeOf Campo Is CheckBox Then
                Valor = CType(Campo, CheckBox).Checked.ToString
            ElseIf TypeOf Campo Is RadioButton Then
                Valor = CType(Campo, RadioButton).Checked.ToString
            ElseIf TypeOf Campo Is TextBoxBase OrElse TypeOf Campo Is ComboBox OrElse TypeOf Campo Is DateTimePicker OrElse
                   TypeOf Campo Is NumericUpDown OrElse Campo.Name = "lbl_Cod" OrElse Campo.Name = "lbl_ID" Then
                Valor = Campo.Text
            End If

            If Valor IsNot Nothing Then
                Vetor_Dados(i_Controle) = Valor & "Separa_Nome_Campo" & Campo.Name
                i_Controle += 1
            ElseIf Campo.HasChildren AndAlso Not TypeOf Campo Is ToolStrip Then
                Carrega_Vetor_Controles(Campo, Vetor_Dados, i_Controle)
            End If
        Next
    End Sub

#End Region

#Region "TRANSAÇÕES"

    ''' <summary>
    ''' Abre a transação da conexão principal; False (com o erro mostrado) quando não foi possível.
    ''' </summary>
    Public Function Transacao_Iniciar(ByVal Formulario As Form) As Boolean
        Try
            CnBanco.BeginTrans()
            Return True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Grava a transação aberta por Transacao_Iniciar; False (com o erro mostrado) quando falhou.
    ''' </summary>
    Public Function Transacao_Finalizar(ByVal Formulario As Form) As Boolean
        Try
            CnBanco.CommitTrans()
            Return True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Desfaz a transação aberta. Os blocos Catch chamam esta rotina também quando o erro veio antes
    ''' de a transação ser aberta ou depois de gravada: sem transação aberta não há o que desfazer.
    ''' </summary>
    Public Sub Transacao_Cancelar(ByVal Formulario As Form)
        Try
            CnBanco.RollbackTrans()
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Module
