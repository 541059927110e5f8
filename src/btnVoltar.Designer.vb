<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class btnVoltar
    Inherits MetroFramework.Forms.MetroForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkIntegrada = New MetroFramework.Controls.MetroCheckBox()
        Me.btnSalvarAlteracoesNF = New MetroFramework.Controls.MetroButton()
        Me.txtIdMov = New MetroFramework.Controls.MetroLabel()
        Me.MetroButton1 = New MetroFramework.Controls.MetroButton()
        Me.SuspendLayout()
        '
        'chkIntegrada
        '
        Me.chkIntegrada.AutoSize = True
        Me.chkIntegrada.Location = New System.Drawing.Point(23, 88)
        Me.chkIntegrada.Name = "chkIntegrada"
        Me.chkIntegrada.Size = New System.Drawing.Size(146, 15)
        Me.chkIntegrada.TabIndex = 1
        Me.chkIntegrada.Text = " Integrada na Prefeitura"
        Me.chkIntegrada.UseSelectable = True
        '
        'btnSalvarAlteracoesNF
        '
        Me.btnSalvarAlteracoesNF.Location = New System.Drawing.Point(200, 88)
        Me.btnSalvarAlteracoesNF.Name = "btnSalvarAlteracoesNF"
        Me.btnSalvarAlteracoesNF.Size = New System.Drawing.Size(91, 23)
        Me.btnSalvarAlteracoesNF.TabIndex = 2
        Me.btnSalvarAlteracoesNF.Text = "Salvar"
        Me.btnSalvarAlteracoesNF.UseSelectable = True
        '
        'txtIdMov
        '
        Me.txtIdMov.AutoSize = True
        Me.txtIdMov.Location = New System.Drawing.Point(10, 137)
        Me.txtIdMov.Name = "txtIdMov"
        Me.txtIdMov.Size = New System.Drawing.Size(47, 19)
        Me.txtIdMov.TabIndex = 3
        Me.txtIdMov.Text = "IDMov"
        '
        'MetroButton1
        '
        Me.MetroButton1.Location = New System.Drawing.Point(281, 133)
        Me.MetroButton1.Name = "MetroButton1"
        Me.MetroButton1.Size = New System.Drawing.Size(55, 23)
        Me.MetroButton1.TabIndex = 2
        Me.MetroButton1.Text = "Voltar"
        Me.MetroButton1.UseSelectable = True
        '
        'btnVoltar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 164)
        Me.Controls.Add(Me.txtIdMov)
        Me.Controls.Add(Me.MetroButton1)
        Me.Controls.Add(Me.btnSalvarAlteracoesNF)
        Me.Controls.Add(Me.chkIntegrada)
        Me.Name = "btnVoltar"
        Me.Text = "Editando NF: "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkIntegrada As MetroFramework.Controls.MetroCheckBox
    Friend WithEvents btnSalvarAlteracoesNF As MetroFramework.Controls.MetroButton
    Friend WithEvents txtIdMov As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroButton1 As MetroFramework.Controls.MetroButton
End Class
