namespace Mivorio.FormBase
{
    partial class NotificacaoForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.lblMensagem = new System.Windows.Forms.Label();
            this.contador = new System.Windows.Forms.Timer(this.components);
            this.btnFechar = new System.Windows.Forms.Label();
            this.bordaDireita = new System.Windows.Forms.Panel();
            this.bordaEsquerda = new System.Windows.Forms.Panel();
            this.picIcone = new System.Windows.Forms.PictureBox();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.btnSim = new System.Windows.Forms.Button();
            this.btnNao = new System.Windows.Forms.Button();
            this.pBotoes = new System.Windows.Forms.Panel();
            this.pTopo = new System.Windows.Forms.Panel();
            this.pFechar = new System.Windows.Forms.Panel();
            this.pIcone = new System.Windows.Forms.Panel();
            this.panel1 = new System.Windows.Forms.Panel();
            ((System.ComponentModel.ISupportInitialize)(this.picIcone)).BeginInit();
            this.tableLayoutPanel1.SuspendLayout();
            this.pBotoes.SuspendLayout();
            this.pFechar.SuspendLayout();
            this.pIcone.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblMensagem
            // 
            this.lblMensagem.AutoSize = true;
            this.lblMensagem.Font = new System.Drawing.Font("Yu Gothic UI", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMensagem.Location = new System.Drawing.Point(3, 3);
            this.lblMensagem.Margin = new System.Windows.Forms.Padding(3);
            this.lblMensagem.Name = "lblMensagem";
            this.lblMensagem.Size = new System.Drawing.Size(82, 1);
            this.lblMensagem.TabIndex = 0;
            this.lblMensagem.Text = "Mensagem";
            this.lblMensagem.Click += new System.EventHandler(this.lblMensagem_Click);
            // 
            // contador
            // 
            this.contador.Interval = 10000;
            this.contador.Tick += new System.EventHandler(this.contador_Tick);
            // 
            // btnFechar
            // 
            this.btnFechar.AutoSize = true;
            this.btnFechar.BackColor = System.Drawing.Color.Transparent;
            this.btnFechar.Font = new System.Drawing.Font("Comic Sans MS", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnFechar.Location = new System.Drawing.Point(3, 3);
            this.btnFechar.Name = "btnFechar";
            this.btnFechar.Size = new System.Drawing.Size(17, 16);
            this.btnFechar.TabIndex = 1;
            this.btnFechar.Text = "X";
            this.btnFechar.Click += new System.EventHandler(this.label1_Click);
            // 
            // bordaDireita
            // 
            this.bordaDireita.Dock = System.Windows.Forms.DockStyle.Right;
            this.bordaDireita.Location = new System.Drawing.Point(267, 0);
            this.bordaDireita.Name = "bordaDireita";
            this.bordaDireita.Size = new System.Drawing.Size(8, 70);
            this.bordaDireita.TabIndex = 2;
            // 
            // bordaEsquerda
            // 
            this.bordaEsquerda.Dock = System.Windows.Forms.DockStyle.Left;
            this.bordaEsquerda.Location = new System.Drawing.Point(0, 0);
            this.bordaEsquerda.Name = "bordaEsquerda";
            this.bordaEsquerda.Size = new System.Drawing.Size(8, 70);
            this.bordaEsquerda.TabIndex = 3;
            // 
            // picIcone
            // 
            this.picIcone.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.picIcone.Location = new System.Drawing.Point(3, 7);
            this.picIcone.Name = "picIcone";
            this.picIcone.Size = new System.Drawing.Size(33, 32);
            this.picIcone.TabIndex = 5;
            this.picIcone.TabStop = false;
            this.picIcone.Click += new System.EventHandler(this.picIcone_Click);
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.AutoSize = true;
            this.tableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tableLayoutPanel1.ColumnCount = 1;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.Controls.Add(this.lblMensagem, 0, 0);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(47, 8);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 1;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(198, 23);
            this.tableLayoutPanel1.TabIndex = 6;
            // 
            // btnSim
            // 
            this.btnSim.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnSim.Location = new System.Drawing.Point(31, 4);
            this.btnSim.Name = "btnSim";
            this.btnSim.Size = new System.Drawing.Size(75, 23);
            this.btnSim.TabIndex = 7;
            this.btnSim.Text = "&Sim";
            this.btnSim.UseVisualStyleBackColor = true;
            this.btnSim.Click += new System.EventHandler(this.btnSim_Click);
            // 
            // btnNao
            // 
            this.btnNao.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnNao.Location = new System.Drawing.Point(114, 4);
            this.btnNao.Name = "btnNao";
            this.btnNao.Size = new System.Drawing.Size(75, 23);
            this.btnNao.TabIndex = 8;
            this.btnNao.Text = "&Não";
            this.btnNao.UseVisualStyleBackColor = true;
            this.btnNao.Click += new System.EventHandler(this.btnNao_Click);
            // 
            // pBotoes
            // 
            this.pBotoes.Controls.Add(this.btnSim);
            this.pBotoes.Controls.Add(this.btnNao);
            this.pBotoes.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pBotoes.Location = new System.Drawing.Point(47, 31);
            this.pBotoes.Name = "pBotoes";
            this.pBotoes.Size = new System.Drawing.Size(220, 31);
            this.pBotoes.TabIndex = 9;
            // 
            // pTopo
            // 
            this.pTopo.Dock = System.Windows.Forms.DockStyle.Top;
            this.pTopo.Location = new System.Drawing.Point(8, 0);
            this.pTopo.Name = "pTopo";
            this.pTopo.Size = new System.Drawing.Size(259, 8);
            this.pTopo.TabIndex = 8;
            // 
            // pFechar
            // 
            this.pFechar.Controls.Add(this.btnFechar);
            this.pFechar.Dock = System.Windows.Forms.DockStyle.Right;
            this.pFechar.Location = new System.Drawing.Point(245, 8);
            this.pFechar.Name = "pFechar";
            this.pFechar.Size = new System.Drawing.Size(22, 23);
            this.pFechar.TabIndex = 10;
            // 
            // pIcone
            // 
            this.pIcone.Controls.Add(this.picIcone);
            this.pIcone.Dock = System.Windows.Forms.DockStyle.Left;
            this.pIcone.Location = new System.Drawing.Point(8, 8);
            this.pIcone.Margin = new System.Windows.Forms.Padding(0);
            this.pIcone.Name = "pIcone";
            this.pIcone.Size = new System.Drawing.Size(39, 54);
            this.pIcone.TabIndex = 1;
            // 
            // panel1
            // 
            this.panel1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel1.Location = new System.Drawing.Point(8, 62);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(259, 8);
            this.panel1.TabIndex = 10;
            // 
            // NotificacaoForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(275, 70);
            this.Controls.Add(this.tableLayoutPanel1);
            this.Controls.Add(this.pFechar);
            this.Controls.Add(this.pBotoes);
            this.Controls.Add(this.pIcone);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.pTopo);
            this.Controls.Add(this.bordaEsquerda);
            this.Controls.Add(this.bordaDireita);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.MinimumSize = new System.Drawing.Size(275, 70);
            this.Name = "NotificacaoForm";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.Text = "NotificacaoForm";
            this.Load += new System.EventHandler(this.NotificacaoForm_Load);
            this.Click += new System.EventHandler(this.NotificacaoForm_Click);
            ((System.ComponentModel.ISupportInitialize)(this.picIcone)).EndInit();
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.pBotoes.ResumeLayout(false);
            this.pFechar.ResumeLayout(false);
            this.pFechar.PerformLayout();
            this.pIcone.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label lblMensagem;
        private System.Windows.Forms.Timer contador;
        private System.Windows.Forms.Label btnFechar;
        private System.Windows.Forms.Panel bordaDireita;
        private System.Windows.Forms.Panel bordaEsquerda;
        private System.Windows.Forms.PictureBox picIcone;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.Button btnSim;
        private System.Windows.Forms.Button btnNao;
        private System.Windows.Forms.Panel pBotoes;
        private System.Windows.Forms.Panel pTopo;
        private System.Windows.Forms.Panel pFechar;
        private System.Windows.Forms.Panel pIcone;
        private System.Windows.Forms.Panel panel1;
    }
}
