' Lists coupons joined with their customer records from an Access database, filtered by customer
' name and by expiry (all, active or expired). Load takes the database path from the first
' command-line argument or a fixed default, stores it and the connection string in the shared
' common module, fills the filter combo and sets up the grid. The Extract button builds the query
' from the current filters and binds the resulting table to the grid, relying on datasys and the
' path that Load has already set.
Imports DreamCoupon.common
Imports System.Data.Odbc
Public Class FrmVistaCoupon


    Private datasys As String
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Captured once at load, year first (read the same in any locale), so the expiry filter
        ' keeps this day even if the form stays open past midnight.
        datasys = Format(Now, "yyyy-MM-dd")
        ' Without arguments FirstOrDefault gives Nothing, which If turns into "" so the Length
        ' test below works.
        common.mydatabaseDream = If(Environment.GetCommandLineArgs().Skip(1).FirstOrDefault(), "")
        If common.mydatabaseDream.Length = 0 Then
            common.mydatabaseDream = "e:\dreamw\negozio2-coupon.az"
        End If
        common.DreamConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & common.mydatabaseDream & "; Jet OLEDB:Database Password=<DB_PASSWORD>;"
        cmbTipo.Items.Add(" - Tutti -")
        cmbTipo.Items.Add("Attivi")
        cmbTipo.Items.Add("Scaduti")
        cmbTipo.SelectedIndex = 0
        common.proprietaGriglia(Grid1)
    End Sub

    Private Sub SplitContainer1_Panel1_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainer1.Panel1.Paint

    End Sub

    Private Sub Estraidati()

        Dim sql As String
        Dim condscadenza As String = ""
        Dim condnome As String = ""
        Dim wherestring As String = " where "
        Dim dt As DataTable


        If txtnome.Text.Length > 0 Then
            ' Doubling single quotes keeps a name that contains an apostrophe inside the SQL
            ' literal; the % wildcards match the text anywhere in ragsoc.
            condnome = " where piacon.ragsoc like '%" & Replace(txtnome.Text, "'", "''") & "%'"

            wherestring = " and "
        End If

        ' "Attivi" keeps coupons expiring today (>=), while "Scaduti" takes only those expiring
        ' strictly before today; index 0 adds no expiry condition.
        If cmbTipo.SelectedIndex = 1 Then
            condscadenza = String.Format(" {0} Coupon.DataScadenza >= datevalue('{1}')", wherestring, datasys)
        ElseIf cmbTipo.SelectedIndex = 2 Then
            condscadenza = String.Format(" {0} Coupon.DataScadenza < datevalue('{1}')", wherestring, datasys)
        End If



        ' condnome must come before condscadenza because only the first condition may open with
        ' "where".
        sql = String.Format("SELECT Coupon.id, Coupon.Data, Coupon.CodCliente, piacon.Ragsoc as Nominativo ,  piacon.indirizzo, piacon.citta,   Coupon.DataScadenza, Coupon.DataRitiro, Coupon.Status FROM Coupon INNER JOIN piacon ON Coupon.CodCliente = piacon.RIFCONTO {0} {1}  order by Coupon.[DataScadenza], piacon.Ragsoc ", condnome, condscadenza)

        dt = common.LeggiTabellaAccess(common.mydatabaseDream, sql)
        Me.Grid1.DataSource = dt


    End Sub

    Private Sub CmdEstrai_Click(sender As Object, e As EventArgs) Handles CmdEstrai.Click
        Estraidati()
    End Sub

    Private Sub CmdChiudi_Click(sender As Object, e As EventArgs) Handles CmdChiudi.Click
        Me.Close()
    End Sub

    Private Sub CmdElimina_Click(sender As Object, e As EventArgs) Handles CmdElimina.Click

    End Sub

    Private Sub ToolStripLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripLabel2.Click

    End Sub


End Class
