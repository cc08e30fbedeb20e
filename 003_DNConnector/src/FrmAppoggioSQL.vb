' On load, builds the shared connection string Fwstrconn and stops the program if the server is
' unreachable; a button empties Articoli through it, and closing exits the application.
Imports System.Data.SqlClient

Public Class FrmAppoggioSQL
    Private Sub CmdArticoli_Click(sender As Object, e As EventArgs) Handles CmdArticoli.Click
        ' Deletes every Articoli row; either outcome leaves the form unchanged.
        If FenSql.FWEseguiQuerySql(Fwstrconn, "Delete from Articoli") Then
            Exit Sub

        Else


        End If

    End Sub

    Private Sub FrmAppoggioSQL_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim drsqlsvr As String = ""


        drsqldbname = "SvilSelnoTo_Velrania"
        druser = "sa"
        drsqlsvr = SqlServer
        drpwd = "YOUR_PASSWORD"

        Fwstrconn = "Data Source=" & drsqlsvr & "; Initial Catalog=" & drsqldbname & "; User Id=" & druser &
        "; Password=" & drpwd & ";"
        lbldatabasedream.Text = GetPathFileDream("")

        If Module1.VerificaConnessioneServer(Fwstrconn) Then

        Else

            ' After this message, End stops the process immediately.
            MsgBox("Connessione db non riuscita")
            End

        End If
    End Sub

    Private Sub FrmAppoggioSQL_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Also ends every other open form.
        Application.Exit()
    End Sub
End Class
