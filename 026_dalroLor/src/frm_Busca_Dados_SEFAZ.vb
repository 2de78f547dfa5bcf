' Dialog that collects a state code, the characters of a captcha image and a CNPJ, then imports
' data through Confirmar. Showing the form, clicking the new-image link and changing the state
' each call GerarCaptcha, and a state change first calls ControlarCaptchaHabilitado. Confirming
' runs Confirmar and then sets Visualizado. Closing the form runs LiberarRecursos, and the
' form-level key handlers route every keystroke through the shared helpers because KeyPreview is
' on.
Imports Mivorio.FormBase

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ObsoleteAttribute("Descontinuada - Utilizar o frm_Busca_Dados_SRF}")>
Partial Public Class frm_Busca_Dados_SEFAZ
    Inherits System.Windows.Forms.Form

    Private Code_Captcha As String = ""
    Private Code_Validation As String = ""
    Private Code_View As String = ""
    Private novoNavegador As SHDocVw.WebBrowser_V1
    ''' <summary>
    ''' Set to True after every click on Importar, once Confirmar has returned.
    ''' </summary>
    Private Visualizado As Boolean = False

    Private Const UrlWsCnd As String = "http://jobmanager.example/captcha"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Busca_Dados_SEFAZ))
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.lab_info_loader = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_UF = New System.Windows.Forms.ComboBox()
        Me.pb_Refresh = New System.Windows.Forms.PictureBox()
        Me.btn_Gerar_Nova_Imagem = New System.Windows.Forms.LinkLabel()
        Me.btn_Cancelar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lab_Captcha = New System.Windows.Forms.Label()
        Me.navegador = New System.Windows.Forms.WebBrowser()
        Me.txt_CNPJ = New System.Windows.Forms.TextBox()
        Me.pb_Captcha = New System.Windows.Forms.PictureBox()
        Me.txt_Captcha = New System.Windows.Forms.TextBox()
        Me.btn_Confirmar = New System.Windows.Forms.Button()
        Me.pnl_Principal.SuspendLayout()
        CType(Me.pb_Refresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_Captcha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Principal
        '
        Me.pnl_Principal.Controls.Add(Me.lab_info_loader)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.cmb_UF)
        Me.pnl_Principal.Controls.Add(Me.pb_Refresh)
        Me.pnl_Principal.Controls.Add(Me.btn_Gerar_Nova_Imagem)
        Me.pnl_Principal.Controls.Add(Me.btn_Cancelar)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.lab_Captcha)
        Me.pnl_Principal.Controls.Add(Me.navegador)
        Me.pnl_Principal.Controls.Add(Me.txt_CNPJ)
        Me.pnl_Principal.Controls.Add(Me.pb_Captcha)
        Me.pnl_Principal.Controls.Add(Me.txt_Captcha)
        Me.pnl_Principal.Controls.Add(Me.btn_Confirmar)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(366, 285)
        Me.pnl_Principal.TabIndex = 7
        '
        'lab_info_loader
        '
        Me.lab_info_loader.AutoSize = True
        Me.lab_info_loader.Location = New System.Drawing.Point(12, 41)
        Me.lab_info_loader.Name = "lab_info_loader"
        Me.lab_info_loader.Size = New System.Drawing.Size(171, 13)
        Me.lab_info_loader.TabIndex = 16
        Me.lab_info_loader.Text = "Aguarde, obtendo informações... "
        Me.lab_info_loader.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(232, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "UF/Estado"
        '
        'cmb_UF
        '
        Me.cmb_UF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_UF.Font = New System.Drawing.Font("Tahoma", 12.25!, System.Drawing.FontStyle.Bold)
        Me.cmb_UF.FormattingEnabled = True
        Me.cmb_UF.Items.AddRange(New Object() {"SC", "RS", "PR"})
        Me.cmb_UF.Location = New System.Drawing.Point(303, 8)
        Me.cmb_UF.Name = "cmb_UF"
        Me.cmb_UF.Size = New System.Drawing.Size(56, 27)
        Me.cmb_UF.TabIndex = 14
        Me.cmb_UF.TabStop = False
        '
        'pb_Refresh
        '
        Me.pb_Refresh.BackColor = System.Drawing.Color.Transparent
        Me.pb_Refresh.Image = CType(resources.GetObject("pb_Refresh.Image"), System.Drawing.Image)
        Me.pb_Refresh.Location = New System.Drawing.Point(232, 137)
        Me.pb_Refresh.Name = "pb_Refresh"
        Me.pb_Refresh.Size = New System.Drawing.Size(25, 25)
        Me.pb_Refresh.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_Refresh.TabIndex = 13
        Me.pb_Refresh.TabStop = False
        '
        'btn_Gerar_Nova_Imagem
        '
        Me.btn_Gerar_Nova_Imagem.AutoSize = True
        Me.btn_Gerar_Nova_Imagem.Location = New System.Drawing.Point(256, 143)
        Me.btn_Gerar_Nova_Imagem.Name = "btn_Gerar_Nova_Imagem"
        Me.btn_Gerar_Nova_Imagem.Size = New System.Drawing.Size(103, 13)
        Me.btn_Gerar_Nova_Imagem.TabIndex = 12
        Me.btn_Gerar_Nova_Imagem.TabStop = True
        Me.btn_Gerar_Nova_Imagem.Text = "Gerar Nova Imagem"
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.Location = New System.Drawing.Point(198, 226)
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(161, 27)
        Me.btn_Cancelar.TabIndex = 3
        Me.btn_Cancelar.Text = "&Cancelar"
        Me.btn_Cancelar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(65, 203)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "CNPJ a ser Consultado"
        '
        'lab_Captcha
        '
        Me.lab_Captcha.AutoSize = True
        Me.lab_Captcha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Captcha.Location = New System.Drawing.Point(7, 173)
        Me.lab_Captcha.Name = "lab_Captcha"
        Me.lab_Captcha.Size = New System.Drawing.Size(189, 13)
        Me.lab_Captcha.TabIndex = 9
        Me.lab_Captcha.Text = "Digite os Caracteres da Imagem"
        '
        'navegador
        '
        Me.navegador.Location = New System.Drawing.Point(35, 259)
        Me.navegador.MinimumSize = New System.Drawing.Size(20, 20)
        Me.navegador.Name = "navegador"
        Me.navegador.Size = New System.Drawing.Size(324, 20)
        Me.navegador.TabIndex = 8
        Me.navegador.TabStop = False
        Me.navegador.Visible = False
        '
        'txt_CNPJ
        '
        Me.txt_CNPJ.Font = New System.Drawing.Font("Tahoma", 12.25!, System.Drawing.FontStyle.Bold)
        Me.txt_CNPJ.Location = New System.Drawing.Point(198, 196)
        Me.txt_CNPJ.Name = "txt_CNPJ"
        Me.txt_CNPJ.Size = New System.Drawing.Size(161, 27)
        Me.txt_CNPJ.TabIndex = 1
        Me.txt_CNPJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pb_Captcha
        '
        Me.pb_Captcha.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pb_Captcha.Location = New System.Drawing.Point(8, 39)
        Me.pb_Captcha.Name = "pb_Captcha"
        Me.pb_Captcha.Size = New System.Drawing.Size(351, 93)
        Me.pb_Captcha.TabIndex = 2
        Me.pb_Captcha.TabStop = False
        '
        'txt_Captcha
        '
        Me.txt_Captcha.Font = New System.Drawing.Font("Tahoma", 12.25!, System.Drawing.FontStyle.Bold)
        Me.txt_Captcha.Location = New System.Drawing.Point(198, 166)
        Me.txt_Captcha.Name = "txt_Captcha"
        Me.txt_Captcha.Size = New System.Drawing.Size(161, 27)
        Me.txt_Captcha.TabIndex = 0
        Me.txt_Captcha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Confirmar
        '
        Me.btn_Confirmar.Location = New System.Drawing.Point(35, 226)
        Me.btn_Confirmar.Name = "btn_Confirmar"
        Me.btn_Confirmar.Size = New System.Drawing.Size(161, 27)
        Me.btn_Confirmar.TabIndex = 2
        Me.btn_Confirmar.Text = "&Importar"
        Me.btn_Confirmar.UseVisualStyleBackColor = True
        '
        'frm_Busca_Dados_SEFAZ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(366, 285)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Busca_Dados_SEFAZ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Importar Dados - SEFAZ"
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        CType(Me.pb_Refresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_Captcha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents pb_Captcha As PictureBox
    Friend WithEvents txt_Captcha As TextBox
    Friend WithEvents btn_Confirmar As Button
    Friend WithEvents navegador As WebBrowser
    Friend WithEvents txt_CNPJ As TextBox
    Friend WithEvents btn_Gerar_Nova_Imagem As LinkLabel
    Friend WithEvents btn_Cancelar As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents lab_Captcha As Label
    Friend WithEvents pb_Refresh As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmb_UF As ComboBox
    Friend WithEvents lab_info_loader As Label

    Private Sub frm_Consulta_NFE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call Me.LiberarRecursos()
    End Sub

    Private Sub frm_Consulta_NFE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Call Me.ExecutarAcaoTeclasAtalho(e)
    End Sub

    Private Sub frm_Consulta_NFE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' KeyPreview lets the form receive key presses before the focused control does, so
        ' Enter_Tab sees every key typed in either text box.
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub axBrowser_NewWindow(ByVal URL As String, ByVal Flags As Integer, ByVal TargetFrameName As String, ByRef PostData As Object, ByVal Headers As String, ByRef Processed As Boolean)
        ' In this NewWindow signature, setting Processed to True stops the browser from opening a
        ' separate window, and the URL is loaded in the hidden embedded navegador instead.
        Processed = True
        navegador.Navigate(URL)
    End Sub

    Private Sub frm_Consulta_NFE_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call Me.GerarCaptcha()
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Call Me.Dispose()
    End Sub

    Private Sub btn_Confirmar_Click(sender As Object, e As EventArgs) Handles btn_Confirmar.Click
        ' Visualizado is assigned only after Confirmar returns, so an exception inside Confirmar
        ' leaves the flag unchanged.
        Call Me.Confirmar()
        Visualizado = True
    End Sub

    Private Sub btn_Gerar_Nova_Imagem_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btn_Gerar_Nova_Imagem.LinkClicked
        Call Me.GerarCaptcha()
    End Sub

    Private Sub cmb_UF_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_UF.SelectedValueChanged

        ' Runs ControlarCaptchaHabilitado before GerarCaptcha, so the captcha controls are set for
        ' the newly selected state before a new image is requested.
        Call ControlarCaptchaHabilitado()
        Call Me.GerarCaptcha()

    End Sub

    Private Sub txt_Captcha_GotFocus(sender As Object, e As EventArgs) Handles txt_Captcha.GotFocus
        Call ComFocus(Me, txt_Captcha, "Digite o Código.", 0)
    End Sub

    Private Sub txt_Captcha_LostFocus(sender As Object, e As EventArgs) Handles txt_Captcha.LostFocus
        Call SemFocus(Me, txt_Captcha, 1)
    End Sub

    Private Sub txt_CNPJ_GotFocus(sender As Object, e As EventArgs) Handles txt_CNPJ.GotFocus
        Call ComFocus(Me, txt_CNPJ, "Número do CNPJ.", 1)
    End Sub

    Private Sub txt_CNPJ_LostFocus(sender As Object, e As EventArgs) Handles txt_CNPJ.LostFocus
        Call SemFocus(Me, txt_CNPJ, 1)
    End Sub

    Private Sub CarregarFormulario()

        Try

            ' Loads the shared form configuration and the focus text box before the state list is
            ' filled and a state is selected.
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            Call CarregarUfEstados()

            ' Because the list is a DropDownList, setting Text selects the matching item, which
            ' raises SelectedValueChanged and so produces a captcha for SC. That item exists only
            ' because CarregarUfEstados has already run.
            cmb_UF.Text = "SC"

            frm_Chamou = frm_Nome

        Catch ex As Exception

            ' Appends the failing method's name to the message, for example "msg" followed by a
            ' new line and "Natureza do Evento: CarregarFormulario".
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)

        End Try

    End Sub

    Private Sub CarregarUfEstados()

        ' Clearing first replaces the three states added by the designer (SC, RS, PR) with the
        ' eleven below, so no state appears twice in the list.
        cmb_UF.Items.Clear()

        cmb_UF.Items.Add("BA")
        cmb_UF.Items.Add("DF")
        cmb_UF.Items.Add("GO")
        cmb_UF.Items.Add("MG")
        cmb_UF.Items.Add("MS")
        cmb_UF.Items.Add("MT")
        cmb_UF.Items.Add("PA")
        cmb_UF.Items.Add("PR")
        cmb_UF.Items.Add("RS")
        cmb_UF.Items.Add("SC")
        cmb_UF.Items.Add("SP")
    End Sub

End Class
