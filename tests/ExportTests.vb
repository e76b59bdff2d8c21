Imports ClosedXML.Excel

Public Class ExportTests
    Implements IDisposable

    ''' <summary>
    ''' March 2026 holds three entries. Employee 2 works 8 h 30 min on the 2nd. Employee 3 works 8 h
    ''' on the 3rd and 8 h on the 4th, and the 4th is under activity 5100.
    ''' </summary>
    Public Sub New()
        Db.Reset()
        Db.AddEmployee(2, "Ана", "Петрова")
        Db.AddEmployee(3, "Иван", "Иванов")
        Db.AddEntry(2, New Date(2026, 3, 2), 1, "08:00", "16:30")
        Db.AddEntry(3, New Date(2026, 3, 3), 1, "07:00", "15:00")
        Db.AddEntry(3, New Date(2026, 3, 4), 1, "08:00", "16:00", activity:=5100)
        StartAndLogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub MonthIsExportedToAWorkbook()
        ' Answering gives this folder to the folder dialog that the export opens.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "cybelio-export")
        IO.Directory.CreateDirectory(folder)
        ' The file name carries month and year as 032026. The old file is deleted first so the
        ' workbook read below can only come from this run.
        Dim file = IO.Path.Combine(folder, "PrirezoMesecen 032026.xlsx")
        IO.File.Delete(file)
        Answering(Sub()
                      Forms.frmGlavna.PregledMesecen.PerformClick()
                      Dim monthly = Forms.frmMesecenPregled
                      monthly.txtMesec.Text = "03"
                      monthly.txtGodina.Text = "2026"
                      monthly.btnObnovi.PerformClick()
                      monthly.btnEksel.PerformClick()
                      ' After the export the month is rebuilt with the user's dates as before.
                      monthly.btnObnovi.PerformClick()
                      ' Cells joins grid columns 0, 4 and 5, which are the key and days 2 and 3.
                      ' For example, "2|08:30|00:00" means employee 2 worked 8:30 on day 2 and
                      ' nothing on day 3.
                      Assert.Equal({"2|08:30|00:00", "3|00:00|08:00"}, Cells(monthly.gridBaza, 0, 4, 5).Where(Function(r) r.StartsWith("2|") OrElse r.StartsWith("3|")).OrderBy(Function(r) r))
                  End Sub, folder:=folder)

        Using book As New XLWorkbook(file)
            Dim sheet = book.Worksheet(1)
            Assert.Equal("Месечен преглед за месец 03/2026 година", sheet.Cell(1, 1).GetString())
            ' Sheet rows 3 to 6 are keyed by their column-2 text, so the assertions do not depend
            ' on the order in which rows were exported. A repeated key would make ToDictionary
            ' throw.
            Dim rows = Enumerable.Range(3, 4).ToDictionary(Function(r) sheet.Cell(r, 2).GetString(), Function(r) r)
            Dim ana = rows("2")
            ' As in Excel, the 'HH:MM' texts become time values.
            Assert.Equal({"Ана", "Петрова", "08:30:00"}, {3, 4, 6}.Select(Function(c) sheet.Cell(ana, c).GetString()))
            ' Column 36 repeats the 8:30 total, because this employee worked only one day.
            Assert.Equal("08:30:00", sheet.Cell(ana, 36).GetString())
            Dim ivan = rows("3")
            ' Columns 7 and 8 are days 3 and 4, with 8 hours each.
            Assert.Equal({"08:00:00", "08:00:00"}, {7, 8}.Select(Function(c) sheet.Cell(ivan, c).GetString()))
            Assert.Equal("1", sheet.Cell(ivan, 40).GetString())
            Assert.Equal(XLColor.FromArgb(22, 54, 92), sheet.Cell(ivan, 36).Style.Font.FontColor)
        End Using
    End Sub

    <Fact>
    Public Sub RestrictedUserExportsOnlyTheLocationsItMaySee()
        ' Employee 3 moves to location 2. New user 4 has privilege level 3 and is granted only
        ' locations 0 and 1, so employee 3 is the row that must be left out.
        Db.Execute("UPDATE dKorisnici SET korSektor = 2 WHERE korKluc = 3; " &
                   "INSERT INTO dKorisnici (korKluc, korIme, korPrezime, korUser, korLozinka, korPrivilegii, korStatus, korFirma, korSektor) VALUES (4, N'Шеф', N'Шефов', N'sef', N'sef', 3, 1, 1, 1); " &
                   "INSERT INTO dPrivLokacii (prlKluc, prlDosie, prlLokacija) VALUES (0, 4, 0); INSERT INTO dPrivLokacii (prlKluc, prlDosie, prlLokacija) VALUES (1, 4, 1)")
        ' Logging in again makes the session run as user 4 instead of the administrator.
        CloseAll()
        StartAndLogIn("sef", "sef")
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "cybelio-export-sef")
        IO.Directory.CreateDirectory(folder)
        Answering(Sub()
                      Forms.frmGlavna.PregledMesecen.PerformClick()
                      Dim monthly = Forms.frmMesecenPregled
                      monthly.txtMesec.Text = "03"
                      monthly.txtGodina.Text = "2026"
                      monthly.cmbVraboten.SelectedValue = 0
                      monthly.btnObnovi.PerformClick()
                      monthly.btnEksel.PerformClick()
                  End Sub, folder:=folder)

        Using book As New XLWorkbook(IO.Path.Combine(folder, "PrirezoMesecen 032026.xlsx"))
            Dim sheet = book.Worksheet(1)
            ' Up to ten rows are read from row 3 and empty keys are dropped, so the assertion
            ' fixes which keys appear rather than the layout.
            Dim exported = Enumerable.Range(3, 10).Select(Function(r) sheet.Cell(r, 2).GetString()).Where(Function(k) k <> "")
            ' Keys are sorted as text. Key 3 is missing because its location is not granted to
            ' user 4.
            Assert.Equal({"0", "1", "2", "4"}, exported.OrderBy(Function(k) k))
        End Using
    End Sub
End Class
