Imports System.Diagnostics
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading

' The list is read from the screen: Mono's grid copies nothing to the clipboard.
Public Class CouponListTests
    ' How far the window is moved left, so that its right end (name box, Estrai) is on the screen.
    Private Const Shift As Integer = 200

    <Fact>
    Public Sub ListsTheCouponsByExpiryFilteredByTipoAndName()
        Using run As New ProgramRun(ProgramRun.BuiltFolder("004_DreamCoupon"), "DreamCoupon.exe")
            Dim day = Function(d As Date) "'" & d.ToString("yyyy-MM-dd HH:mm:ss") & "'"
            ' Inserted out of order: D'Angelo's coupon expires today, Rossi's in 2099 and yesterday.
            Sqlite(Path.Combine(run.WorkDir, "coupon prova.az"), File.ReadAllText(ProgramRun.RepoFile("stubs/OleDb/dream.sql")) &
                "INSERT INTO piacon (RIFCONTO, Ragsoc, Indirizzo, Citta) VALUES ('C01', 'Rossi Mario', 'Via Roma 1', 'Bari'), ('C02', 'D''Angelo Anna', 'Via Po 2', 'Reggio nell''Emilia');" &
                "INSERT INTO Coupon (Data, CodCliente, DataScadenza, Status) VALUES " &
                $"({day(#1/10/2025#)}, 'C02', {day(Date.Today)}, 'A'), ({day(#1/10/2025#)}, 'C01', {day(#1/1/2099#)}, 'A'), " &
                $"({day(#1/10/2025#)}, 'C01', {day(Date.Today.AddDays(-1))}, 'A');")
            ' A file name with a space, quoted on the command line as a shell does.
            run.Start("""coupon prova.az""")
            Dim w = run.WaitWindow("^Elenco Coupon$")

            Assert.Equal("RDR", Estrai(run, w, 0, Nothing))
            Assert.Equal("DR", Estrai(run, w, 1, Nothing))
            Assert.Equal("R", Estrai(run, w, 2, Nothing))
            Assert.Equal("R", Estrai(run, w, 2, "ross"))
            Assert.Equal("RR", Estrai(run, w, 0, Nothing))
            Assert.Equal("D", Estrai(run, w, 0, "d'ang"))
        End Using
    End Sub

    ' Chooses Tipo by its place in the list, types the name when one is given, clicks Estrai and
    ' returns the grid's rows.
    Private Function Estrai(run As ProgramRun, w As String, tipo As Integer, name As String) As String
        ProgramRun.Xdo("windowmove " & w & " 0 0")
        run.Click(w, 120, 14)
        ProgramRun.Xdo("key --delay 100 Escape Home" & String.Concat(Enumerable.Repeat(" Down", tipo)))
        ProgramRun.Xdo("windowmove -- " & w & " " & -Shift & " 0")
        Dim width = CInt(Regex.Match(ProgramRun.Xdo("getwindowgeometry --shell " & w), "WIDTH=(\d+)").Groups(1).Value)
        If name IsNot Nothing Then
            ' Mono lays the toolstrip's text box out zero wide: its one pixel is just left of Estrai.
            run.Click(w, width - 26, 14)
            ProgramRun.Xdo("key --repeat 20 BackSpace")
            run.TypeText(name)
        End If
        run.Click(w, width - 13, 14)
        ProgramRun.Xdo("mousemove 0 700")
        Thread.Sleep(1000)
        Return Rows()
    End Function

    ' The grid's rows top to bottom, as the customer each shows: a row is a band of its colour
    ' (selected, white, light gray) down the empty end of the Indirizzo column (x 770 of the window);
    ' D'Angelo's city, Reggio nell'Emilia, reaches x 840-870 of the Città column, Rossi's Bari not.
    Private Function Rows() As String
        Dim rowColours = {Color.White, Color.LightGray, SystemColors.Highlight}.Select(Function(c) c.ToArgb()).ToList()
        Dim result = ""
        Using shot As New Bitmap(900 - Shift, 700), g = Graphics.FromImage(shot)
            g.CopyFromScreen(0, 0, 0, 0, shot.Size)
            Dim y = 0
            Do While y < shot.Height
                Dim colour = shot.GetPixel(770 - Shift, y).ToArgb()
                Dim top = y
                Do While y < shot.Height AndAlso shot.GetPixel(770 - Shift, y).ToArgb() = colour
                    y += 1
                Loop
                Dim bottom = y
                If rowColours.Contains(colour) Then
                    result &= If(Enumerable.Range(840 - Shift, 30).Any(Function(x) Enumerable.Range(top, bottom - top).Any(Function(r) shot.GetPixel(x, r).ToArgb() <> colour)), "D", "R")
                End If
            Loop
        End Using
        Return result
    End Function

    Private Shared Sub Sqlite(db As String, sql As String)
        Dim psi As New ProcessStartInfo("sqlite3", """" & db & """") With {.UseShellExecute = False, .RedirectStandardInput = True}
        Using p = Process.Start(psi)
            p.StandardInput.Write(sql)
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
    End Sub
End Class
