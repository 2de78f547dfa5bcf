' Shows the change history of one contract in a read-only grid with a navigation bar. Control
' starts in the Shown event, which styles the form and then, only when the shared frm_Nome names
' the contract management form, reads that form's code box and passes it to Pesquisar. Pesquisar
' queries SEL_CONTRATOS_HISTORICO, binds the result through one BindingSource to both the grid and
' the navigation bar, and reports an empty result. The shared frm_Nome and frm_Chamou values are
' read on opening and cleared on closing.
Imports System.Windows.Forms
Imports System.Data.SqlTypes
Imports Mivorio.Empresarial.BD
Imports Mivorio.Owner
Imports System.Linq
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Xaml

Public Class frm_PesqContratos_Historico

#Region "> COMANDOS DIVERSOS <"

	''' <summary>
	''' Takes the navigation bar's image list and three button icons from the main form's shared
	''' menu image list, picked by fixed position, so that list must hold at least ten images.
	''' </summary>
	Private Sub Carrega_Imagens()
		Try
			'-------------------------------------------------------------------------
			' IMAGENS DOS MENUS
			'-------------------------------------------------------------------------
			Nav_Bar.ImageList = frm_Principal.img_Menus
			btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
			btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
			btn_Sair.Image = frm_Principal.img_Menus.Images(9)
		Catch ex As Exception
			Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Rebuilds the data set and binding source on every call, so each search replaces the previous
	''' grid contents rather than adding to them.
	''' </summary>
	Private Sub Pesquisar(ByVal codigo As String)
		Try
			'--------------------------------------------------------------------
			' Verifica de Onde Foi Chamado
			'--------------------------------------------------------------------
			If frm_Chamou = "" Then frm_Chamou = frm_Nome

			'--------------------------------------------------------------------
			' Instancia o Bind Source e o Data Set
			'--------------------------------------------------------------------
			Dim ds_Pesquisas As New DataSet
			Dim bs_Pesquisas As New BindingSource
			Dim strSelect As String
			Dim str_where As String

            ' Doubles each single quote so the code stays inside one SQL string literal, for
            ' example AB'1 becomes AB''1 and gives WHERE (CD_CONTRATO = 'AB''1').
            str_where = Replace(codigo, "'", "''")
            ' Sorting by DT_ATUALIZACAO lists the history in update order, before any user
            ' ordering is applied below.
            strSelect = "SELECT * FROM DBO.SEL_CONTRATOS_HISTORICO WHERE (CD_CONTRATO = '" & str_where & "')" & " ORDER BY DT_ATUALIZACAO"

            '--------------------------------------------------------------------
            ' Atualiza Barra de Informações
            '--------------------------------------------------------------------
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
			' Pumps pending window messages so the status text repaints before the blocking query
			' runs.
			Application.DoEvents()

			'--------------------------------------------------------------------
			' Inicia Animação de Loading
			'--------------------------------------------------------------------
			Call Loading_Inicia(False)

			'--------------------------------------------------------------------
			' Pesquisa Cadastro
			'--------------------------------------------------------------------
			Call Set_Data_Pesquisa(strSelect, ds_Pesquisas, "SEL_CONTRATOS_HISTORICO", 0)

			'--------------------------------------------------------------------
			' Define as Regras do Bind Source
			'--------------------------------------------------------------------
			bs_Pesquisas.DataSource = ds_Pesquisas
			' If the query helper did not create a table with this name, Tables returns Nothing
			' and reading TableName throws, which lands in the Catch below.
			bs_Pesquisas.DataMember = ds_Pesquisas.Tables("SEL_CONTRATOS_HISTORICO").TableName

			'--------------------------------------------------------------------
			' Ordena Dados
			'--------------------------------------------------------------------
			Call Ordenar_Dados_Configuracao_Usuario(bs_Pesquisas)

			'--------------------------------------------------------------------
			' Define a Regra do Data Grid
			'--------------------------------------------------------------------
			Nav_Bar.BindingSource = bs_Pesquisas
			' The grid and the navigation bar share one binding source, so moving in either keeps
			' the other on the same row.
			dgv_Pesquisa.DataSource = bs_Pesquisas
			' RowCount is read right after binding; zero rows gives a notice, otherwise focus
			' moves to the grid so the keyboard can browse it at once.
			If dgv_Pesquisa.RowCount = 0 Then
				MsgBox("Nenhum Registro Localizado." + ControlChars.Cr, MsgBoxStyle.OkOnly)
			Else
				Call dgv_Pesquisa.Focus()
			End If

			'--------------------------------------------------------------------
			' Finaliza Animação de Loading
			'--------------------------------------------------------------------
			Call Loading_Fim(False)

			'--------------------------------------------------------------------
			' Atualiza Leiaute
			'--------------------------------------------------------------------
			Dim Str_Configuracoes_Usuario As String = String.Empty
			st_Pesquisa.Text = "Pronto."
		Catch ex As Exception
			Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub Alinha_Header()
		Try
			'---------------------------------------------------------------------------
			' Alinha Cabeçalho do Grid
			'---------------------------------------------------------------------------
			dgv_Pesquisa.Columns("DT_ATUALIZACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			' Turns off column generation after the header style is set, so later bindings keep
			' the columns already defined on the grid.
			dgv_Pesquisa.AutoGenerateColumns = False
		Catch ex As Exception
			Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "> FORMULARIO <"

    ''' <summary>
    ''' Clears the shared names so the next opening of a search form does not inherit this form's
    ''' caller.
    ''' </summary>
    Private Sub frm_PesqContratos_Historico_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            '---------------------------------------------------------------
            ' Inicializa Variaveis
            '---------------------------------------------------------------
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Header alignment is done on Load, before the form is shown and before any data is bound in
    ''' Shown.
    ''' </summary>
    Private Sub frm_PesqContratos_Historico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		Call Alinha_Header()
	End Sub

	''' <summary>
	''' Runs in a fixed order: images, menu tips, saved form settings, then the search, so the grid
	''' is styled before data arrives.
	''' </summary>
	Private Sub frm_PesqContratos_Historico_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		Try
			'--------------------------------------------------------------------------------
			' Carrega Imagens Adicionais
			'--------------------------------------------------------------------------------
			Call Carrega_Imagens()

			'--------------------------------------------------------------------------------
			' Auto Relacionamento
			'--------------------------------------------------------------------------------
			Call Dicas_BarraMenu(Me, Nav_Bar)

            '--------------------------------------------------------------------------------
            ' Carrega Recursos Visuais
            '--------------------------------------------------------------------------------
            Call Carrega_Configuracoes_Formulario(Me)

			'--------------------------------------------------------------------------------
			' Pesquisa de Acordo com o Formulario que Chamou
			'--------------------------------------------------------------------------------
			If frm_Chamou = "" Then frm_Chamou = frm_Nome
            ' Only a call from the contract management form starts a search. For any other
            ' frm_Nome value the grid stays empty.
            Select Case frm_Nome
                Case "frm_Contratos_Gestao"
                    ' Reads the contract code straight from that form's text box, so that form
                    ' must still be open with a code entered.
                    With frm_Contratos_Gestao
                        '------------------------------------------------------------------------
                        ' Carrega as Configurações e Pesquisa
                        '------------------------------------------------------------------------
                        Call Pesquisar(.txt_Codigo.Text)
                    End With
            End Select
        Catch ex As Exception
			Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "> BOTÕES <"

	Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
		Try
			Me.Close()
		Catch ex As Exception
			Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
		Try
			'------------------------------------------------------------------------------------------------------------------
			' Informação das Tabelas Envolvidas neste Programa
			'------------------------------------------------------------------------------------------------------------------
			Call Informacao_Tabelas(Me, "TBL_CONTRATOS_HISTORICO_VALORES", "SEL_CONTRATOS_HISTORICO")

		Catch ex As Exception
			Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "> TOOLSTRIP <"


#End Region

#Region "> TECLAS DE FUNÇÃO <"

    Private Sub afp(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
		Try
			' The key character is turned into its character code and compared with the Escape key
			' code (27), so Esc closes the form. This needs the form to receive key presses before
			' its controls do.
			Select Case Asc(e.KeyChar)
				Case Keys.Escape                          '> ESC --> Sair
					Me.Close()
				Case Else
			End Select
		Catch ex As Exception
			Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

End Class
