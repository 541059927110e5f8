' Lets the current Windows user into Form1 only if the directory lists them in one required group.
' The login click starts a background worker and pumps UI messages until it finishes. The worker
' sets the shared binFlag, and on failure it marshals an error box and the close back to the UI
' thread.
Imports System.DirectoryServices

Public Class frmAuth

    Private strUser = Environment.UserName
    Private binFlag As Boolean

    'Utilizando "Nome da Classe" como proc.
    Private Sub frmAuth_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "Autenticando usuário: " + strUser
    End Sub

    Sub roda()
        BackgroundWorker1.RunWorkerAsync()
    End Sub


    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click

        roda()

        Me.btnLogin.Hide()

        'Isso fica rodando infinitamente enquanto um background processa o login
        While BackgroundWorker1.IsBusy

            Application.DoEvents()

        End While

        '---- Fim ----

        If binFlag Then
            My.Forms.Form1.Show()
            Me.Hide()
        End If

    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        '=====CONFIGURAÇÕES LDAP=====

        Dim strDNSDomain As String = "corp.example"
        Dim dirEntry As New DirectoryEntry("LDAP://" + strDNSDomain)


        Dim searcher As New DirectorySearcher(dirEntry)
        ' Drops any DOMAIN\ prefix: InStr gives 0 without a backslash, so Mid keeps the whole
        ' name, and "DOM\ana" gives "ana".
        strUser = Mid(strUser, InStr(1, strUser, "\") + 1)

        Dim sr As SearchResult


        Try
            ' define quais propriedades da busca e se inicia a consulta
            searcher.PropertiesToLoad.Add("sAMAccountName")
            searcher.PropertiesToLoad.Add("memberof")
            searcher.PropertiesToLoad.Add("cn")
            searcher.PropertiesToLoad.Add("FullName")
            ' filtragem pela propriedade
            searcher.Filter = ("sAMAccountName=" & strUser)

            'o método FindOne retorna todas as propriedades carregadas
            binFlag = False
            ' With no match FindOne returns Nothing, so the loop below throws, the outer Catch
            ' swallows it and binFlag stays False.
            sr = searcher.FindOne

            ' Loop useres to check group membership
            For Each memberOf As String In sr.GetDirectoryEntry().Properties("memberof")
                Dim addArray() As String = memberOf.Split(",")
                Try
                    ' Index 0 must name the group, and indexes 3 and 4, joined with a dot and
                    ' stripped of DC=, must equal the domain; shorter DNs throw into the inner
                    ' Catch.
                    If addArray(0) = "CN=SPS - Financeiro" And Replace(addArray(3) + "." + addArray(4), "DC=", "") = strDNSDomain Then
                        binFlag = True
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch exc As Exception
        End Try

        '=====FIM DAS CONFIGURAÇÕES LDAP=====

        Threading.Thread.Sleep(2000)
        Application.DoEvents()

        If Not binFlag Then
            Invoke(Sub() MetroFramework.MetroMessageBox.Show(Me, "Usuário " + strUser + " não permitido!", "Erro de Autenticação", MessageBoxButtons.OK, MessageBoxIcon.Error))
            Invoke(New MethodInvoker(Sub() Me.Close()))
        End If


    End Sub

End Class
