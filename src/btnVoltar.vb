''' <summary>
''' Edits one invoice's movement record: the constructor puts the invoice number in the title and
''' the movement id in a textbox, saving sets EXP to 1 for that id in a remote table, and both
''' buttons then close this form and show Form1.
''' </summary>
Public Class btnVoltar

    'Utilizando "Nome da Classe" como proc.
    Private Sub btnVoltar_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    'Declaração com passagem de parametros
    Sub New(numNf As String, idMov As String)
        ' Chamada necessária pelo Windows Form Designer.

        InitializeComponent()

        Me.Text = "Editando NF: " & numNf
        Me.txtIdMov.Text = idMov

    End Sub


    Private Sub btnSalvarAlteracoesNF_Click(sender As Object, e As EventArgs) Handles btnSalvarAlteracoesNF.Click

        If (txtIdMov IsNot Nothing) Then

            Dim clConn As New caxtLib.clConn

            ' CInt then CStr turns the id text into a plain integer, so " 42" becomes "42", and
            ' non-numeric text throws before any query runs.
            Dim strIntegraNF As String = "UPDATE [dados.example\SQL2019].[CorporeRM].[dbo].[TMOVCOMPL] " &
                            " SET EXP = 1 " &
                            " WHERE CODCOLIGADA = 3 AND IDMOV =" & CStr(CInt(Me.txtIdMov.Text))

            clConn.execSqlUpdate(strIntegraNF, "RM")


        End If

        Me.Close()

        My.Forms.Form1.Show()


    End Sub

    Private Sub MetroButton1_Click(sender As Object, e As EventArgs) Handles MetroButton1.Click

        Me.Close()

        My.Forms.Form1.Show()

    End Sub
End Class
