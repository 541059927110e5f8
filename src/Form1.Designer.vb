<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits MetroFramework.Forms.MetroForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btnConsultarNFS = New MetroFramework.Controls.MetroButton()
        Me.dtgNFS = New System.Windows.Forms.DataGridView()
        Me.lblTokenText = New System.Windows.Forms.Label()
        Me.lblTokenT = New System.Windows.Forms.Label()
        Me.lblQtdNfs = New MetroFramework.Controls.MetroTile()
        Me.lblQtdNfsT = New MetroFramework.Controls.MetroLabel()
        Me.lblNFSoma = New MetroFramework.Controls.MetroTile()
        Me.lblNFSomaT = New MetroFramework.Controls.MetroLabel()
        Me.btnIntegrar = New MetroFramework.Controls.MetroButton()
        Me.txtNumProxNF = New MetroFramework.Controls.MetroTile()
        Me.MetroLabel1 = New MetroFramework.Controls.MetroLabel()
        Me.prgBar = New MetroFramework.Controls.MetroProgressBar()
        Me.lblToken = New MetroFramework.Controls.MetroTile()
        Me.MetroLabel2 = New MetroFramework.Controls.MetroLabel()
        Me.lblAtividade = New MetroFramework.Controls.MetroTile()
        Me.workerEnviaNF = New System.ComponentModel.BackgroundWorker()
        Me.txtResultIntegracao = New MetroFramework.Controls.MetroTile()
        Me.MetroLink1 = New MetroFramework.Controls.MetroLink()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.progAtualizarPendentes = New MetroFramework.Controls.MetroProgressSpinner()
        CType(Me.dtgNFS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblQtdNfs.SuspendLayout()
        Me.lblNFSoma.SuspendLayout()
        Me.txtNumProxNF.SuspendLayout()
        Me.lblToken.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnConsultarNFS
        '
        Me.btnConsultarNFS.Location = New System.Drawing.Point(24, 284)
        Me.btnConsultarNFS.Name = "btnConsultarNFS"
        Me.btnConsultarNFS.Size = New System.Drawing.Size(257, 62)
        Me.btnConsultarNFS.TabIndex = 0
        Me.btnConsultarNFS.Text = "ATUALIZAR NFS PENDENTES"
        Me.btnConsultarNFS.UseSelectable = True
        '
        'dtgNFS
        '
        Me.dtgNFS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgNFS.Location = New System.Drawing.Point(24, 356)
        Me.dtgNFS.Name = "dtgNFS"
        Me.dtgNFS.Size = New System.Drawing.Size(1022, 209)
        Me.dtgNFS.TabIndex = 1
        '
        'lblTokenText
        '
        Me.lblTokenText.AutoSize = True
        Me.lblTokenText.Location = New System.Drawing.Point(62, 76)
        Me.lblTokenText.Name = "lblTokenText"
        Me.lblTokenText.Size = New System.Drawing.Size(47, 13)
        Me.lblTokenText.TabIndex = 2
        Me.lblTokenText.Text = "TOKEN:"
        Me.lblTokenText.Visible = False
        '
        'lblTokenT
        '
        Me.lblTokenT.AutoSize = True
        Me.lblTokenT.Location = New System.Drawing.Point(107, 75)
        Me.lblTokenT.Name = "lblTokenT"
        Me.lblTokenT.Size = New System.Drawing.Size(16, 13)
        Me.lblTokenT.TabIndex = 3
        Me.lblTokenT.Text = "..."
        Me.lblTokenT.Visible = False
        '
        'lblQtdNfs
        '
        Me.lblQtdNfs.ActiveControl = Nothing
        Me.lblQtdNfs.Controls.Add(Me.lblQtdNfsT)
        Me.lblQtdNfs.Location = New System.Drawing.Point(758, 166)
        Me.lblQtdNfs.Name = "lblQtdNfs"
        Me.lblQtdNfs.Size = New System.Drawing.Size(141, 96)
        Me.lblQtdNfs.TabIndex = 4
        Me.lblQtdNfs.Text = "0"
        Me.lblQtdNfs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblQtdNfs.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.lblQtdNfs.UseSelectable = True
        '
        'lblQtdNfsT
        '
        Me.lblQtdNfsT.AutoSize = True
        Me.lblQtdNfsT.Location = New System.Drawing.Point(3, 0)
        Me.lblQtdNfsT.Name = "lblQtdNfsT"
        Me.lblQtdNfsT.Size = New System.Drawing.Size(125, 19)
        Me.lblQtdNfsT.TabIndex = 0
        Me.lblQtdNfsT.Text = "Quantidade de NFS"
        '
        'lblNFSoma
        '
        Me.lblNFSoma.ActiveControl = Nothing
        Me.lblNFSoma.BackColor = System.Drawing.Color.LimeGreen
        Me.lblNFSoma.Controls.Add(Me.lblNFSomaT)
        Me.lblNFSoma.Location = New System.Drawing.Point(905, 166)
        Me.lblNFSoma.Name = "lblNFSoma"
        Me.lblNFSoma.Size = New System.Drawing.Size(141, 96)
        Me.lblNFSoma.TabIndex = 4
        Me.lblNFSoma.Text = "0"
        Me.lblNFSoma.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNFSoma.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.lblNFSoma.UseCustomBackColor = True
        Me.lblNFSoma.UseSelectable = True
        '
        'lblNFSomaT
        '
        Me.lblNFSomaT.AutoSize = True
        Me.lblNFSomaT.Location = New System.Drawing.Point(3, 0)
        Me.lblNFSomaT.Name = "lblNFSomaT"
        Me.lblNFSomaT.Size = New System.Drawing.Size(69, 19)
        Me.lblNFSomaT.TabIndex = 0
        Me.lblNFSomaT.Text = "Valor Total"
        Me.lblNFSomaT.UseCustomBackColor = True
        '
        'btnIntegrar
        '
        Me.btnIntegrar.Location = New System.Drawing.Point(573, 116)
        Me.btnIntegrar.Name = "btnIntegrar"
        Me.btnIntegrar.Size = New System.Drawing.Size(166, 146)
        Me.btnIntegrar.TabIndex = 0
        Me.btnIntegrar.Text = "INTEGRAR"
        Me.btnIntegrar.UseSelectable = True
        '
        'txtNumProxNF
        '
        Me.txtNumProxNF.ActiveControl = Nothing
        Me.txtNumProxNF.BackColor = System.Drawing.Color.DarkOrange
        Me.txtNumProxNF.Controls.Add(Me.MetroLabel1)
        Me.txtNumProxNF.Location = New System.Drawing.Point(758, 116)
        Me.txtNumProxNF.Name = "txtNumProxNF"
        Me.txtNumProxNF.Size = New System.Drawing.Size(288, 44)
        Me.txtNumProxNF.TabIndex = 5
        Me.txtNumProxNF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtNumProxNF.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.txtNumProxNF.UseCustomBackColor = True
        Me.txtNumProxNF.UseSelectable = True
        '
        'MetroLabel1
        '
        Me.MetroLabel1.AutoSize = True
        Me.MetroLabel1.Location = New System.Drawing.Point(0, 4)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(79, 19)
        Me.MetroLabel1.TabIndex = 0
        Me.MetroLabel1.Text = "Próxima NF"
        Me.MetroLabel1.UseCustomBackColor = True
        '
        'prgBar
        '
        Me.prgBar.HideProgressText = False
        Me.prgBar.Location = New System.Drawing.Point(573, 271)
        Me.prgBar.Name = "prgBar"
        Me.prgBar.ProgressBarStyle = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prgBar.RightToLeftLayout = True
        Me.prgBar.Size = New System.Drawing.Size(473, 23)
        Me.prgBar.TabIndex = 6
        Me.prgBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToken
        '
        Me.lblToken.ActiveControl = Nothing
        Me.lblToken.Controls.Add(Me.MetroLabel2)
        Me.lblToken.Location = New System.Drawing.Point(23, 116)
        Me.lblToken.Name = "lblToken"
        Me.lblToken.Size = New System.Drawing.Size(534, 63)
        Me.lblToken.TabIndex = 7
        Me.lblToken.Text = "-"
        Me.lblToken.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblToken.UseSelectable = True
        '
        'MetroLabel2
        '
        Me.MetroLabel2.AutoSize = True
        Me.MetroLabel2.Location = New System.Drawing.Point(11, 15)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(50, 19)
        Me.MetroLabel2.TabIndex = 0
        Me.MetroLabel2.Text = "TOKEN"
        '
        'lblAtividade
        '
        Me.lblAtividade.ActiveControl = Nothing
        Me.lblAtividade.Location = New System.Drawing.Point(24, 199)
        Me.lblAtividade.Name = "lblAtividade"
        Me.lblAtividade.Size = New System.Drawing.Size(534, 63)
        Me.lblAtividade.TabIndex = 7
        Me.lblAtividade.Text = "-"
        Me.lblAtividade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAtividade.UseSelectable = True
        '
        'workerEnviaNF
        '
        '
        'txtResultIntegracao
        '
        Me.txtResultIntegracao.ActiveControl = Nothing
        Me.txtResultIntegracao.BackColor = System.Drawing.Color.Gray
        Me.txtResultIntegracao.Location = New System.Drawing.Point(573, 300)
        Me.txtResultIntegracao.Name = "txtResultIntegracao"
        Me.txtResultIntegracao.Size = New System.Drawing.Size(473, 46)
        Me.txtResultIntegracao.TabIndex = 8
        Me.txtResultIntegracao.Text = "Resultado da integração"
        Me.txtResultIntegracao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtResultIntegracao.UseCustomBackColor = True
        Me.txtResultIntegracao.UseSelectable = True
        '
        'MetroLink1
        '
        Me.MetroLink1.Image = CType(resources.GetObject("MetroLink1.Image"), System.Drawing.Image)
        Me.MetroLink1.ImageSize = 32
        Me.MetroLink1.Location = New System.Drawing.Point(1009, 7)
        Me.MetroLink1.Name = "MetroLink1"
        Me.MetroLink1.Size = New System.Drawing.Size(58, 49)
        Me.MetroLink1.TabIndex = 9
        Me.MetroLink1.UseSelectable = True
        '
        'BackgroundWorker2
        '
        '
        'progAtualizarPendentes
        '
        Me.progAtualizarPendentes.Location = New System.Drawing.Point(384, 284)
        Me.progAtualizarPendentes.Maximum = 100
        Me.progAtualizarPendentes.Name = "progAtualizarPendentes"
        Me.progAtualizarPendentes.Size = New System.Drawing.Size(67, 62)
        Me.progAtualizarPendentes.TabIndex = 10
        Me.progAtualizarPendentes.UseSelectable = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1069, 588)
        Me.ControlBox = False
        Me.Controls.Add(Me.progAtualizarPendentes)
        Me.Controls.Add(Me.MetroLink1)
        Me.Controls.Add(Me.txtResultIntegracao)
        Me.Controls.Add(Me.lblAtividade)
        Me.Controls.Add(Me.lblToken)
        Me.Controls.Add(Me.prgBar)
        Me.Controls.Add(Me.txtNumProxNF)
        Me.Controls.Add(Me.lblNFSoma)
        Me.Controls.Add(Me.lblQtdNfs)
        Me.Controls.Add(Me.lblTokenT)
        Me.Controls.Add(Me.lblTokenText)
        Me.Controls.Add(Me.dtgNFS)
        Me.Controls.Add(Me.btnIntegrar)
        Me.Controls.Add(Me.btnConsultarNFS)
        Me.Name = "Form1"
        Me.Text = "Integração NF Prefeitura Zennotia"
        CType(Me.dtgNFS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblQtdNfs.ResumeLayout(False)
        Me.lblQtdNfs.PerformLayout()
        Me.lblNFSoma.ResumeLayout(False)
        Me.lblNFSoma.PerformLayout()
        Me.txtNumProxNF.ResumeLayout(False)
        Me.txtNumProxNF.PerformLayout()
        Me.lblToken.ResumeLayout(False)
        Me.lblToken.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnConsultarNFS As MetroFramework.Controls.MetroButton
    Friend WithEvents dtgNFS As DataGridView
    Friend WithEvents lblTokenText As Label
    Friend WithEvents lblTokenT As Label
    Friend WithEvents lblQtdNfs As MetroFramework.Controls.MetroTile
    Friend WithEvents lblQtdNfsT As MetroFramework.Controls.MetroLabel
    Friend WithEvents lblNFSoma As MetroFramework.Controls.MetroTile
    Friend WithEvents lblNFSomaT As MetroFramework.Controls.MetroLabel
    Friend WithEvents btnIntegrar As MetroFramework.Controls.MetroButton
    Friend WithEvents txtNumProxNF As MetroFramework.Controls.MetroTile
    Friend WithEvents MetroLabel1 As MetroFramework.Controls.MetroLabel
    Friend WithEvents prgBar As MetroFramework.Controls.MetroProgressBar
    Friend WithEvents lblToken As MetroFramework.Controls.MetroTile
    Friend WithEvents lblAtividade As MetroFramework.Controls.MetroTile
    Friend WithEvents MetroLabel2 As MetroFramework.Controls.MetroLabel
    Friend WithEvents workerEnviaNF As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtResultIntegracao As MetroFramework.Controls.MetroTile
    Friend WithEvents MetroLink1 As MetroFramework.Controls.MetroLink
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents progAtualizarPendentes As MetroFramework.Controls.MetroProgressSpinner
End Class
