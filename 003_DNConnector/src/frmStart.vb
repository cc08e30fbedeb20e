' Routes a program start to one of several modal tool forms, chosen by the command-line text
' before any "=", or by the user through the buttons once the form is shown. Load reads the
' command line, clears the shared parametro value, and then does one of three things: it opens a
' dialog, runs a single delete on the letture table, or falls through to AvviaDreamWEB.
' AvviaDreamWEB checks the company file path and the credentials read for it, then copies the
' stored action into parametro before opening the matching web form, so the opened forms can read
' the mode from that shared value. Invalid input shows a message and ends the whole application.
Imports DNConnector.FenSql
Imports System.IO
Public Class frmStart

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        frmSmartDoc.ShowDialog()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        FrmZalridex.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        frmSelnoto.ShowDialog()
    End Sub

    Private Sub frmStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim chiave As String = ""
        Dim k As Integer = 0

        ' Command() returns the raw arguments after the executable name as one string, so a start
        ' with no arguments reaches Case Else and the web-sync path.
        Dim comando = Command()
        LBLCOMANDO.Text = comando
        ' Cleared first so only SELNOTO_AUTO, SELNOTO_PARTITE and the web-sync path leave a
        ' value here.
        parametro = ""
        ' UCase makes the keyword case-insensitive. The command line up to any "=" must equal a
        ' keyword, so extra text or spaces fall through to Case Else.
        Select Case UCase(Split(comando, "=")(0))
            Case "SELNOTO_S"
                frmSelnoto.ShowDialog()
                Exit Sub
            Case "SELNOTO_AUTO"
                parametro = "AUTO"
                frmSelnoto.ShowDialog()
                Exit Sub
            Case "SELNOTO_PARTITE"
                parametro = "PARTITE"
                frmSelnoto.ShowDialog()
                Exit Sub
            Case "BRAVO_SCRI"
                FrmBravoExport.ShowDialog()
                Exit Sub
            Case "ZALRIDEX_INVI"
                FrmZalridex.ShowDialog()
                Exit Sub
            Case "SMARTDOC_S"
                frmSmartDoc.ShowDialog()
                Exit Sub
            Case "SMARTDOC_L"
                frmSmartdoc_lettura.ShowDialog()
                Exit Sub
            Case "SMARTINV"
                frmSmartINV.ShowDialog()
                Exit Sub
            Case "SELNOTO_L"
                frmSmartdoc_lettura.ShowDialog()
                Exit Sub
            Case "SMARTDOC_D"
                ' Unlike the Select above, this prefix test is case-sensitive and also needs an
                ' "=", so a lowercase keyword or a bare SMARTDOC_D shows the message and quits.
                If comando.Substring(0, Len("SMARTDOC_D")) = "SMARTDOC_D" AndAlso InStr(comando, "=") > 0 Then
                    k = InStr(comando, "=")
                    chiave = Mid(comando, k + 1)
                    ' For "SMARTDOC_D=AB'C", k is 11 and chiave is "AB'C", which is sent as
                    ' 'AB''C' so the quote stays inside the SQL literal.
                    FWEseguiQuerySql(SDoc_Conn, "Delete from letture where chiave='" & chiave.Replace("'", "''") & "'")
                Else
                    MsgBox("Nessun parametro valido ricevuto")
                    End
                End If
                Exit Sub
            Case "TERMINALE_EXP"
                FrmAppoggioSQL.ShowDialog()
                Exit Sub

            Case "MAGA_EXPORT"
                FrmMaga_Export.ShowDialog()
                Exit Sub

            Case Else
                AvviaDreamWEB()

        End Select

    End Sub
    Private Sub AvviaDreamWEB()
        ' An empty returned path and a path to a file that cannot be found both stop the program
        ' before any credentials are read.
        lbldatabaseDream.Text = GetPathFileDream("")
        If lbldatabaseDream.Text.Length > 0 Then
            If Not File.Exists(lbldatabaseDream.Text) Then
                MsgBox("Il file " + lbldatabaseDream.Text + " non esiste o non è raggiungibile!", MsgBoxStyle.Critical, "Attenzione!")
                End
            End If
        Else
            MsgBox("Il file azienda non è indicato!", MsgBoxStyle.Critical, "Attenzione!")
            End
        End If

        LeggiCredenzialiDRWEB(lbldatabaseDream.Text)
        ' The user, password and action read for this file must all be non-empty, otherwise the
        ' program ends without opening any form.
        If druser.Length = 0 Or drpwd.Length = 0 Or draction.Length = 0 Then
            MsgBox("Nome utente , password o azione non indicati per l'accesso a DRWEB di " + lbldatabaseDream.Text, MsgBoxStyle.Information, "Attenzione!")
            End
        End If
        ' UPDATE and AUTOUPDATE open the same form, so parametro is what tells them apart.
        parametro = draction
        Select Case draction
            Case "UPDATE"
                DreamWeb.ShowDialog()
                Exit Sub
            Case "AUTOUPDATE"
                DreamWeb.ShowDialog()
                Exit Sub
            Case "RICEVI"
                FrmDreamWEB_Ricevi.ShowDialog()
                Exit Sub
            Case "RISTOWEB"
                FrmRistoWeb.ShowDialog()
                Exit Sub
            Case Else
                MsgBox("Azione di DRWEB non riconosciuta : " + draction, MsgBoxStyle.Critical, "Attenzione!")
                End
        End Select
    End Sub

    ''' <summary>
    ''' The buttons open the same dialogs by hand; Button4 and cmdSelnoTo_letture both open the
    ''' reading form that SMARTDOC_L and SELNOTO_L also reach.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        frmSmartdoc_lettura.ShowDialog()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        DreamWeb.ShowDialog()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        FrmRistoWeb.ShowDialog()
    End Sub

    Private Sub cmdSelnoTo_letture_Click(sender As Object, e As EventArgs) Handles cmdSelnoTo_letture.Click
        frmSmartdoc_lettura.ShowDialog()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        FrmAppoggioSQL.ShowDialog()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        frmSmartINV.ShowDialog()
    End Sub
End Class
