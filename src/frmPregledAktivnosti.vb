' Summarizes logged working-time entries per activity for a chosen period, employee, activity,
' location and approval state, then lets the user drill down from an activity to the dates and
' people that logged it, and from there to the single entries. Pressing Prikazi runs
' PopolniSqlSelekcija, which turns the filter controls into inclusive key ranges, period dates and
' the SQLSelekcija fragment. PopolniGrid then lists the matching activities and, for each one,
' calls the counting and summing methods, which read the current activity and the ranges from
' shared form fields rather than from parameters. Each summary row is also written to the
' dPrintSQL table, which Pecati later hands to a Crystal Reports document. Privilege levels 2 and
' 3 add an extra condition from global text to every aggregate and drill-down query.
Imports System.Data.SqlClient
Imports System.Data.Sql

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports System.IO

Public Class frmPregledAktivnosti
    'За селекција
    Dim DataOd As Date
    ''' <summary>
    ''' DataDo and DataOd above are the inclusive period ends. Several methods overwrite both from
    ''' the pickers before building SQL, and in day mode both take the start picker's date.
    ''' </summary>
    Dim DataDo As Date
    ''' <summary>
    ''' VkCasovi and VkMinuti hold the hour and minute sums for the current activity. PrikaziVkVreme
    ''' zeroes them, PrvCas and PosledenCas fill them, and minutes of 60 or more are then folded
    ''' into hours.
    ''' </summary>
    Dim VkCasovi As Integer = 0
    Dim VkMinuti As Integer = 0
    ''' <summary>
    ''' VkVreme holds the text built by PrikaziVkVreme. It is shown in grid column 5 and stored as
    ''' printTxt5.
    ''' </summary>
    Dim VkVreme As String = ""
    Dim SeVkCasovi As Integer = 0
    Dim SeVkMinuti As Integer = 0
    Dim SeVkVreme As String = ""

    Dim Den As Date
    ''' <summary>
    ''' NajdeAktivnost and NajdeAktivnostIme hold the activity row that PopolniGrid is handling. The
    ''' counting and summing methods use NajdeAktivnost as their exact activity filter, so they must
    ''' run only after it is set.
    ''' </summary>
    Dim NajdeAktivnost As Integer
    Dim NajdeAktivnostIme As String
    ''' <summary>
    ''' Distinct employee count for the current activity, rebuilt from zero by
    ''' BrojVraboteniEdnaAktivnost.
    ''' </summary>
    Dim BrVrabEdnaAktivnost As Integer = 0
    ''' <summary>
    ''' Distinct date count for the current activity, rebuilt from zero by BrojDenoviEdnaAktivnost.
    ''' </summary>
    Dim BrDenEdnaAktivnost As Integer = 0
    Dim Dosie As Integer = 0
    Dim ImePrezime As String = ""
    Dim VkBrojAktivnosti As Integer = 0

    'За селекција
    Dim BarajKorisnikOd As Integer = 0
    ''' <summary>
    ''' Each Od/Do pair of Baraj fields, starting with BarajKorisnikOd above, is an inclusive range
    ''' compared with &gt;= and &lt;= in the queries. A single selected key gives equal ends; the
    ''' all choice gives 0 to 9999, or 0 to 3 for verification.
    ''' </summary>
    Dim BarajKorisnikDo As Integer = 0
    Dim BarajAktivnostOd As Integer = 0
    Dim BarajLokacijaOd As Integer = 0
    Dim BarajVerifikacijaOd As Integer = 0
    Dim BarajAktivnostDo As Integer = 0
    Dim BarajLokacijaDo As Integer = 0
    Dim BarajVerifikacijaDo As Integer = 0

    ''' <summary>
    ''' SQLSelekcija is the WHERE fragment written by PopolniSqlSelekcija and spliced into the
    ''' activity query of PopolniGrid. It has no leading AND, so the caller supplies one.
    ''' </summary>
    Dim SQLSelekcija As String = ""
    ''' <summary>
    ''' SQLPodredi holds a column name, vreData or vreDosie, set from the radio buttons by
    ''' PopolniPodredi.
    ''' </summary>
    Dim SQLPodredi As String = ""
    '---------------------

    Dim OdGrid1Aktivnost As Integer = 0
    ''' <summary>
    ''' odGrid2Data and OdGrid2Dosie hold the date and employee key read from the current row of
    ''' gridBaza1. Together with OdGrid1Aktivnost above, which comes from gridBaza, they select the
    ''' entries that PopolniGrid2 lists.
    ''' </summary>
    Dim odGrid2Data As Date
    Dim OdGrid2Dosie As Integer = 0

    'Spremi vo baza zbiren izvestaj
    Dim Report As String = "crPregledAktivnostiZbiren.rpt"
    ''' <summary>
    ''' Tabela is the DataSet table name that Pecati fills. PopolniGrid resets it to dPrintSQL for
    ''' every row it inserts.
    ''' </summary>
    Dim Tabela As String = "dPrintSQL"
    ''' <summary>
    ''' PrintSQL reads back every column that PopolniGrid inserts into dPrintSQL and has no WHERE
    ''' clause, so the report receives all rows in that table.
    ''' </summary>
    Dim PrintSQL As String = "SELECT printKluc, printTxt1, printTxt2, printTxt3, printTxt4, printTxt5, printTxt6, printTxt7, printTxt8, printData4, printData5 FROM dPrintSQL"

    ''' <summary>
    ''' Sets today as both period ends, fills the three lookup combos, then picks the defaults.
    ''' Setting cmbPeriod to index 2 raises its SelectedIndexChanged, which lays out the pickers for
    ''' week mode with the end six days after today.
    ''' </summary>
    Private Sub frmPregledAktivnosti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataOd = Now.Date
        DataDo = Now.Date
        SQLPodredi = "vreData"

        PopolniVraboten()
        PopolniAktivnosti()
        PopolniLokacii()
        ' Index 0 of cmbVerifikacija maps to approval states 0 through 3 in
        ' PopolniPodatociVerifikacija, so no approval state is filtered out by default.
        cmbVerifikacija.SelectedIndex = 0
        cmbPeriod.SelectedIndex = 2

        ' Checking rbData raises its CheckedChanged, which sets SQLPodredi to vreData again, the
        ' same value assigned above.
        rbData.Checked = True
    End Sub

    ''' <summary>
    ''' Binds the employee combo to the first table of dsImePrezimePregled after ImePrezimePregled
    ''' runs. SelectedValue is then a korKluc, and PoponiPodatociKorisnik reads 0 as every employee.
    ''' </summary>
    Private Sub PopolniVraboten()
        ImePrezimePregled()
        cmbVraboten.DataSource = dsImePrezimePregled.Tables(0)
        cmbVraboten.DisplayMember = "ImePrezime"
        cmbVraboten.ValueMember = "korKluc"
    End Sub
    ''' <summary>
    ''' Same binding for activities: SelectedValue is an aktKluc, and PopolniPodatociAktivnosti
    ''' reads 0 as every activity.
    ''' </summary>
    Private Sub PopolniAktivnosti()
        VidoviAktivnosti()
        cmbAktivnost.DataSource = dsAktivnosti.Tables(0)
        cmbAktivnost.DisplayMember = "aktIme"
        cmbAktivnost.ValueMember = "aktKluc"
    End Sub
    ''' <summary>
    ''' Same binding for locations: SelectedValue is a lokKluc, and PopolniPodatociLokacija reads 0
    ''' as every location.
    ''' </summary>
    Private Sub PopolniLokacii()
        VidoviLokacii()
        cmbLokacija.DataSource = dsLokacii.Tables(0)
        cmbLokacija.DisplayMember = "lokIme"
        cmbLokacija.ValueMember = "lokKluc"
    End Sub

    ''' <summary>
    ''' Shows, hides, enables and relabels the two date pickers for the five period kinds: 0 both
    ''' pickers, 1 a single day, 2 a week with a derived end, 3 a month, 4 a free range. Only the
    ''' controls change here. PopolniSqlSelekcija and the query methods read SelectedIndex again to
    ''' choose their date condition.
    ''' </summary>
    Private Sub cmbPeriod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPeriod.SelectedIndexChanged
        ' Index 0 leaves the picker Format as the previous mode set it and only restores the
        ' stored dates.
        If cmbPeriod.SelectedIndex = 0 Then
            With txtDataOd
                .Visible = True
                .Enabled = True
                .Value = DataOd
            End With
            With txtDataDo
                .Visible = True
                .Enabled = True
                .Value = DataDo
            End With
            With lblOd
                .Visible = True
                .Text = "Од:"
                .Refresh()
            End With
            With lblDo
                .Visible = True
            End With
        ElseIf cmbPeriod.SelectedIndex = 1 Then 'Денот
            With txtDataOd
                .Visible = True
                .Enabled = True
                ' Day mode hides the end picker but still writes DataDo into it. In this mode the
                ' queries ignore the end picker and use the start date for both ends.
                .Format = DateTimePickerFormat.Short
                .Value = DataOd
            End With
            With txtDataDo
                .Visible = False
                .Enabled = False
                .Value = DataDo
            End With
            With lblOd
                .Visible = True
                .Text = "За:"
                .Refresh()
            End With
            With lblDo
                .Visible = False
            End With
        ElseIf cmbPeriod.SelectedIndex = 2 Then ' Неделата
            With txtDataOd
                .Visible = True
                .Enabled = True
                .Format = DateTimePickerFormat.Short
                .Value = DataOd
            End With
            With txtDataDo
                .Visible = True
                .Enabled = False
                ' Entering week mode derives the end from the stored DataOd at once, so it is
                ' right before the start picker changes. The end picker is disabled, so only the
                ' start can move it.
                .Value = DateAdd(DateInterval.Day, 6, DataOd)
            End With
            With lblOd
                .Visible = True
                .Text = "Од:"
                .Refresh()
            End With
            With lblDo

                .Visible = True
            End With
        ElseIf cmbPeriod.SelectedIndex = 3 Then  'Месецот
            With txtDataOd
                .Visible = True
                .Enabled = True
                ' Month mode shows only the month name, but the picker still holds a full date.
                ' Queries take MONTH and YEAR from that date, so the year is the one last picked
                ' even though it is not visible.
                .Format = DateTimePickerFormat.Custom
                .CustomFormat = "MMMM"
            End With
            With txtDataDo
                .Visible = False
                .Enabled = False
            End With
            With lblOd
                .Visible = True
                .Text = "Во:"
                .Refresh()
            End With
            With lblDo
                .Visible = False
            End With
        ElseIf cmbPeriod.SelectedIndex = 4 Then  ' Во период
            ' Free-range mode enables both pickers and keeps their current values, so DataDo comes
            ' from whatever the user sets on the end picker.
            With txtDataOd
                .Visible = True
                .Enabled = True
                .Format = DateTimePickerFormat.Short
            End With
            With txtDataDo
                .Visible = True
                .Enabled = True
            End With
            With lblOd
                .Visible = True
                .Text = "Од:"
                .Refresh()
            End With
            With lblDo
                .Visible = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' DataOd follows the start picker on every change, including changes made by
    ''' cmbPeriod_SelectedIndexChanged when it restores the stored date.
    ''' </summary>
    Private Sub txtDataOd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataOd.ValueChanged
        DataOd = txtDataOd.Value


        ' In week mode the end date always trails the start by six days. Picking the 10th gives
        ' the 16th. In the other modes the end picker keeps the date the user chose.
        If cmbPeriod.SelectedIndex = 2 Then
            DataDo = DateAdd(DateInterval.Day, 6, DataOd)
            txtDataDo.Value = DataDo
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the summary grid and the print table together: one row per distinct activity that
    ''' matches SQLSelekcija and the privilege text. Each row holds an employee count, a day count
    ''' and a total time, filled by helper methods that share state through form fields.
    ''' SQLSelekcija and the Baraj ranges must already be set, which btnPrikazi_Click ensures by
    ''' calling PopolniSqlSelekcija first.
    ''' </summary>
    Private Sub PopolniGrid()
        ' The print table is emptied before any row is written, so afterwards it holds only this
        ' run's rows. When no activity matches, it stays empty.
        BrisiPrintSql()
        Dim RedBroj As Integer = 1
        ' The picker values are captured once for printData4 and printData5. In day and month
        ' modes the hidden end picker's value is still what gets stored.
        Dim daOd As DateTime = txtDataOd.Value
        Dim daDo As DateTime = txtDataDo.Value

        Dim SqlConn As New SqlConnection
        Dim sqlcmd As New SqlCommand
        Dim SQLstring As String = ""
        Dim SqlReader As SqlDataReader

        Dim SqlCmd1 As SqlCommand
        Dim SqlConn1 As SqlConnection

        ' Rows and columns are dropped and rebuilt on every run, and errors while clearing are
        ' ignored. Clearing can raise SelectionChanged, whose handler discards the failure of
        ' reading a missing current row.
        Try
            gridBaza.Rows.Clear()
            gridBaza.Columns.Clear()

        Catch ex As Exception
        End Try

        SqlConn.ConnectionString = Konekcija
        With gridBaza
            ' Columns are added by index and header. The Rows.Add call below fills them in the
            ' same order: number, code, name, employees, days, time.
            .Columns.Add(0, "#")
            .Columns.Add(1, "Шифра на активност")
            .Columns.Add(2, "Активност")
            .Columns.Add(3, "Број на вработени")
            .Columns.Add(4, "Број на денови")
            .Columns.Add(5, "Вкупно време")

        End With

        ' Privilege level 2 adds PrivilegiiDelEdinicaCelTekst and level 3 adds
        ' PrivilegiiLokaciiCelTekst, each in parentheses so an OR inside stays grouped. Those two
        ' variants join dKorisnici on korKluc = vreDosie; any other level queries dRabVreme and
        ' dAktivnosti alone. The same three-way split recurs in every aggregate and drill-down
        ' query method except PopolniGrid2.
        If KorisnikPrivilegii = 2 Then
            SQLstring = "SELECT DISTINCT vreAktivnost, aktKluc, aktIme FROM dRabVreme, dAktivnosti, dKorisnici WHERE vreAktivnost = aktKluc AND korKluc = vreDosie AND " & SQLSelekcija & " AND (" & PrivilegiiDelEdinicaCelTekst & ") GROUP BY vreAktivnost, aktKluc, aktIme"
        ElseIf KorisnikPrivilegii = 3 Then
            SQLstring = "SELECT DISTINCT vreAktivnost, aktKluc, aktIme  FROM dRabVreme, dAktivnosti, dKorisnici WHERE vreAktivnost = aktKluc  AND korKluc = vreDosie AND " & SQLSelekcija & " AND (" & PrivilegiiLokaciiCelTekst & ") GROUP BY vreAktivnost, aktKluc, aktIme"
        Else
            SQLstring = "SELECT DISTINCT vreAktivnost, aktKluc, aktIme  FROM dRabVreme, dAktivnosti WHERE vreAktivnost = aktKluc  AND " & SQLSelekcija & " GROUP BY vreAktivnost, aktKluc, aktIme"
        End If

        sqlcmd.CommandText = SQLstring
        sqlcmd.Connection = SqlConn
        SqlConn.Open()
        ' The command that actually runs is this new one, built from the same text and connection.
        sqlcmd = New SqlCommand(SQLstring, SqlConn)
        ' This reader keeps SqlConn busy until the connection closes. That is why each helper and
        ' each print insert below opens a connection of its own.
        SqlReader = sqlcmd.ExecuteReader

        If SqlReader.HasRows Then
            While SqlReader.Read
                ' GetValue(1) is aktKluc, which equals vreAktivnost through the join.
                ' NajdeAktivnost must be set before the three helper calls, because all of them
                ' filter on it.
                NajdeAktivnost = CInt(SqlReader.GetValue(1))
                NajdeAktivnostIme = CStr(SqlReader.GetValue(2))
                ' Both counters write lblVraboteni. The day count runs second, so the label shows
                ' it when the loop moves on.
                BrojVraboteniEdnaAktivnost()
                BrojDenoviEdnaAktivnost()

                ' PrikaziVkVreme zeroes and recomputes VkCasovi and VkMinuti for NajdeAktivnost
                ' and leaves the text in VkVreme.
                PrikaziVkVreme()
                With gridBaza
                    ' Each cell value is the text passed here, so PopolniGrid1 can read the activity
                    ' code back from column 1 with ToString and CInt.
                    .Rows.Add(CStr(RedBroj), CStr(NajdeAktivnost), NajdeAktivnostIme, CStr(BrVrabEdnaAktivnost), CStr(BrDenEdnaAktivnost), VkVreme)
                    ' RedBroj is raised before the insert below, so the print key is one above the
                    ' grid number. For example, the first activity shows 1 in the grid and is
                    ' stored with printKluc 2.
                    RedBroj = RedBroj + 1
                    'Вклучуваме печатење и го пишуваме во Print Табелата
                    SqlConn1 = New SqlConnection()
                    SqlCmd1 = New SqlCommand

                    SqlConn1.ConnectionString = Konekcija
                    Dim StrSqlPrint As String = "INSERT INTO dPrintSQL(printKluc, printTxt1, printTxt2, printTxt3, printTxt4, printTxt5, printTxt6, printTxt7, printTxt8, printData4, printData5) values (@printKluc, @printTxt1, @printTxt2, @printTxt3, @printTxt4, @printTxt5, @printTxt6, @printTxt7, @printTxt8, @printData4, @printData5)"
                    Tabela = "dPrintSQL"
                    PrintSQL = "SELECT printKluc, printTxt1, printTxt2, printTxt3, printTxt4, printTxt5, printTxt6, printTxt7, printTxt8, printData4, printData5 FROM dPrintSQL"
                    ' Tabela and PrintSQL are reset to their start values, and Report is set for
                    ' the mode in use, so Pecati prints with the settings of the last row written.
                    Report = "crPregledAktivnostiZbiren.rpt"
                    ' Month mode prints through the M variant of the summary report; every other
                    ' mode uses the standard one. When no activity matches, these assignments
                    ' never run and Report keeps its earlier value.
                    If cmbPeriod.SelectedIndex = 3 Then
                        Report = "crPregledAktivnostiZbirenM.rpt"
                    Else
                        Report = "crPregledAktivnostiZbiren.rpt"
                    End If

                    SqlCmd1.CommandText = StrSqlPrint
                    SqlCmd1.Connection = SqlConn1
                    SqlConn1.Open()
                    SqlCmd1 = New SqlCommand(StrSqlPrint, SqlConn1)
                    ' All values go in as parameters. Every value except the two dates is passed
                    ' as text, matching the printTxt columns.
                    SqlCmd1.Parameters.AddWithValue("@printKluc", CStr(RedBroj))
                    SqlCmd1.Parameters.AddWithValue("@printTxt1", CStr(NajdeAktivnost))
                    SqlCmd1.Parameters.AddWithValue("@printTxt2", CStr(NajdeAktivnostIme))
                    SqlCmd1.Parameters.AddWithValue("@printTxt3", CStr(BrVrabEdnaAktivnost))
                    SqlCmd1.Parameters.AddWithValue("@printTxt4", CStr(BrDenEdnaAktivnost))
                    SqlCmd1.Parameters.AddWithValue("@printTxt5", CStr(VkVreme))
                    ' The filter captions are the combo texts as displayed, not their keys, so the
                    ' report shows what the user picked.
                    SqlCmd1.Parameters.AddWithValue("@printTxt6", cmbVraboten.Text)
                    SqlCmd1.Parameters.AddWithValue("@printTxt7", cmbAktivnost.Text)
                    SqlCmd1.Parameters.AddWithValue("@printTxt8", cmbLokacija.Text)
                    ' Dates are stored as yyyy/MM/dd text, the same form the WHERE clauses use for
                    ' vreData.
                    SqlCmd1.Parameters.AddWithValue("@printData4", Format(daOd, "yyyy/MM/dd"))
                    SqlCmd1.Parameters.AddWithValue("@printData5", Format(daDo, "yyyy/MM/dd"))
                    SqlCmd1.ExecuteNonQuery()
                    ' Each insert closes its connection before the next activity is read.
                    SqlConn1.Close()
                End With
            End While
        End If
        ' Closing SqlConn also ends the reader that drove the loop.
        SqlConn.Close()

        ' Widths are applied by column index after filling. This also works with zero rows, since
        ' the columns were added before the query ran.
        gridBaza.RowHeadersWidth = 20
        gridBaza.RowHeadersVisible = False
        gridBaza.ColumnHeadersVisible = True
        gridBaza.Columns(0).Width = 30
        gridBaza.Columns(1).Width = 80
        gridBaza.Columns(2).Width = 120
        gridBaza.Columns(3).Width = 80
        gridBaza.Columns(4).Width = 80
        gridBaza.Columns(5).Width = 150
    End Sub

    ''' <summary>
    ''' Clicking a cell of the activity grid reloads the date and person list. Any error, such as no
    ''' current row, is discarded.
    ''' </summary>
    Private Sub gridBaza_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridBaza.CellContentClick
        Try
            PopolniGrid1()

        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selection changes, including those raised while PopolniGrid clears and adds rows, also
    ''' reload the drill-down. Errors are discarded.
    ''' </summary>
    Private Sub gridBaza_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.SelectionChanged
        Try
            PopolniGrid1()
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills gridBaza1 with the distinct dates and people that logged the activity in the current
    ''' row of gridBaza. It uses the same employee, location, verification, period and privilege
    ''' filters as the summary. The activity is matched exactly, so the activity range from the
    ''' combo is not applied. Its result feeds PopolniGrid2 through the hidden vreDosie column.
    ''' </summary>
    Protected Sub PopolniGrid1()
        ' Column 1 holds the activity code as text. A row without a value throws here, and the
        ' calling handlers swallow the error.
        OdGrid1Aktivnost = CInt(gridBaza.CurrentRow.Cells(1).Value.ToString)
        Dim conn As New SqlConnection
        conn.ConnectionString = Konekcija
        Dim Myda As SqlDataAdapter
        Dim mybs As New BindingSource
        Dim Myds As DataSet
        Dim SelectCommand As String


        ' Date handling per mode: day mode sets both ends to the start picker, and month mode
        ' matches MONTH and YEAR of DataOd. The other modes use DataOd and DataDo as last set,
        ' normally by PopolniSqlSelekcija.
        If KorisnikPrivilegii = 2 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SelectCommand = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici  WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ") GROUP BY vreData, vreDosie, korIme, korPrezime ORDER BY vreData DESC"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                ' Format(DataOd, "MM") gives two-digit text such as 03, which SQL Server compares
                ' with the integer result of MONTH.
                SelectCommand = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici  WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ") GROUP BY vreData, vreDosie, korIme, korPrezime ORDER BY vreData DESC"

            Else
                SelectCommand = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici  WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ") GROUP BY vreData, vreDosie, korIme, korPrezime ORDER BY vreData DESC"

            End If
        ElseIf KorisnikPrivilegii = 3 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SelectCommand = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici  WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiLokaciiCelTekst & ") GROUP BY vreData, vreDosie, korIme, korPrezime ORDER BY vreData DESC"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SelectCommand = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici  WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "' AND (" & PrivilegiiLokaciiCelTekst & ") GROUP BY vreData, vreDosie, korIme, korPrezime ORDER BY vreData DESC"

            Else
                SelectCommand = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici  WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiLokaciiCelTekst & ") GROUP BY vreData, vreDosie, korIme, korPrezime ORDER BY vreData DESC"
            End If

        Else
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SelectCommand = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici  WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' GROUP BY vreData, vreDosie, korIme, korPrezime ORDER BY vreData DESC"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SelectCommand = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici  WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "' GROUP BY vreData, vreDosie, korIme, korPrezime ORDER BY vreData DESC"

            Else
                SelectCommand = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici  WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' GROUP BY vreData, vreDosie, korIme, korPrezime ORDER BY vreData DESC"
            End If

        End If

        ' The adapter opens and closes the connection itself during Fill.
        Myda = New SqlDataAdapter(SelectCommand, conn)
        Myds = New DataSet
        Myda.Fill(Myds, "dRabVreme")

        mybs.DataSource = Myds.Tables(0)
        ' Setting DataSource to Nothing first makes the grid rebuild its columns from the new
        ' table. The indexes below therefore follow the SELECT list: date, person key, name.
        gridBaza1.DataSource = Nothing
        gridBaza1.DataSource = mybs

        With gridBaza1
            .Columns(0).Width = 70
            .Columns(0).HeaderText = "Дата"
            ' vreDosie is hidden but stays in the row for PopolniGrid2 to read.
            .Columns(1).Visible = False

            .Columns(2).Width = 160
            .Columns(2).HeaderText = "Име и презиме"

        End With

    End Sub

    ''' <summary>
    ''' Clicking a date and person row refreshes the entry list. Errors, such as an empty grid, are
    ''' discarded.
    ''' </summary>
    Private Sub gridBaza1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridBaza1.CellContentClick
        Try
            PopolniGrid2()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebinding gridBaza1 in PopolniGrid1 can raise this event, so the entry list follows the
    ''' first new row. Errors are discarded.
    ''' </summary>
    Private Sub gridBaza1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza1.SelectionChanged
        Try
            PopolniGrid2()
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists the single time entries for one person, one date and one activity. The date and person
    ''' come from the current row of gridBaza1; the activity comes from OdGrid1Aktivnost, set by
    ''' PopolniGrid1. Entries are joined to their activity and project, so only entries whose
    ''' vreProekt matches a proKluc row appear, ordered by start time.
    ''' </summary>
    Protected Sub PopolniGrid2()
        ' The cell's date is turned into text and parsed back with CDate, so both steps use the
        ' current culture's date format.
        odGrid2Data = CDate(gridBaza1.CurrentRow.Cells(0).Value.ToString)
        OdGrid2Dosie = CInt(gridBaza1.CurrentRow.Cells(1).Value.ToString)

        Dim conn As New SqlConnection
        conn.ConnectionString = Konekcija
        Dim Myda As SqlDataAdapter
        Dim mybs As New BindingSource
        Dim Myds As DataSet
        Dim SQLstring As String


        ' The date condition is an exact match on the yyyy/MM/dd text of the picked date. No
        ' privilege or location filter is added here, since the person and date already come from
        ' the filtered gridBaza1.
        SQLstring = "SELECT vreKluc, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin FROM dRabVreme, dAktivnosti, dProekti WHERE vreData = '" & Format(odGrid2Data, "yyyy/MM/dd") & "' AND vreDosie = '" & OdGrid2Dosie & "' AND vreAktivnost = '" & OdGrid1Aktivnost & "' AND proKluc = vreProekt AND vreAktivnost = aktKluc ORDER by vreDataOd"

        Myda = New SqlDataAdapter(SQLstring, conn)
        Myds = New DataSet
        Myda.Fill(Myds, "dRabVreme")
        mybs.DataSource = Myds.Tables(0)

        ' Columns are addressed by their position in the SELECT list: 0 vreKluc; 1 and 2 the start
        ' and end times shown as HH:mm; 3 to 7 the join keys and activity name, hidden; 8
        ' proSifra; 9 vreOpis; 10 vreCas; 11 vreMin. Adding or reordering selected columns shifts
        ' all of these.
        With GridBaza2
            ' Nothing first forces the columns to be regenerated from the new table.
            .DataSource = Nothing
            .DataSource = mybs
            .RowHeadersWidth = 20
            .Columns(0).Width = 20
            .Columns(0).HeaderText = "#"
            .Columns(1).Width = 40
            .Columns(1).HeaderText = "Од"
            .Columns(1).DefaultCellStyle.Format = "HH:mm"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).Width = 40
            .Columns(2).HeaderText = "До"
            .Columns(2).DefaultCellStyle.Format = "HH:mm"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).Visible = False
            .Columns(4).Visible = False
            .Columns(5).Visible = False
            .Columns(6).Visible = False
            .Columns(7).Visible = False
            .Columns(8).Width = 120
            .Columns(8).HeaderText = "Проект"
            .Columns(8).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .Columns(9).Width = 450
            .Columns(9).HeaderText = "Опис на активност"
            .Columns(9).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .Columns(10).Width = 40
            .Columns(10).HeaderText = "час"
            .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(11).Width = 40
            .Columns(11).HeaderText = "мин"
            .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
    End Sub

    ''' <summary>
    ''' Both radio handlers fire when the choice switches, one for the button being cleared and one
    ''' for the button being set. PopolniPodredi looks at both buttons, so the outcome is the same.
    ''' </summary>
    Private Sub rbData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbData.CheckedChanged
        PopolniPodredi()
    End Sub

    Private Sub rbVraboten_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbVraboten.CheckedChanged
        PopolniPodredi()
    End Sub

    ''' <summary>
    ''' Turns the employee combo into the BarajKorisnik range. Key 0 means every employee and gives
    ''' 0 to 9999; any other key, for example 42, gives 42 to 42. Employee keys above 9999 fall
    ''' outside the every-employee range.
    ''' </summary>
    Private Sub PoponiPodatociKorisnik()
        If CInt(cmbVraboten.SelectedValue) = 0 Then
            BarajKorisnikOd = 0
            BarajKorisnikDo = 9999
        Else
            BarajKorisnikOd = CInt(cmbVraboten.SelectedValue)
            BarajKorisnikDo = CInt(cmbVraboten.SelectedValue)
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the activity range: 0 gives 0 to 9999, and any other key gives a one-key
    ''' range. Only the activity query in PopolniGrid applies this range; the per-activity queries
    ''' use NajdeAktivnost or OdGrid1Aktivnost instead.
    ''' </summary>
    Private Sub PopolniPodatociAktivnosti()
        If CInt(cmbAktivnost.SelectedValue) = 0 Then
            BarajAktivnostOd = 0
            BarajAktivnostDo = 9999
        Else
            BarajAktivnostOd = CInt(cmbAktivnost.SelectedValue)
            BarajAktivnostDo = CInt(cmbAktivnost.SelectedValue)
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the location range, which every query except PopolniGrid2 applies to
    ''' vreLokacija.
    ''' </summary>
    Private Sub PopolniPodatociLokacija()
        If CInt(cmbLokacija.SelectedValue) = 0 Then
            BarajLokacijaOd = 0
            BarajLokacijaDo = 9999
        Else
            BarajLokacijaOd = CInt(cmbLokacija.SelectedValue)
            BarajLokacijaDo = CInt(cmbLokacija.SelectedValue)
        End If
    End Sub

    ''' <summary>
    ''' Maps the verification combo index to a vreOdobreno range. Index 0 gives 0 to 3, and indexes
    ''' 1 to 4 give the single value index minus one; for example, index 3 gives 2 to 2. An index
    ''' outside 0 to 4 leaves the previous range in place.
    ''' </summary>
    Private Sub PopolniPodatociVerifikacija()
        If cmbVerifikacija.SelectedIndex = 0 Then
            BarajVerifikacijaOd = 0
            BarajVerifikacijaDo = 3
        ElseIf cmbVerifikacija.SelectedIndex = 1 Then
            BarajVerifikacijaOd = 0
            BarajVerifikacijaDo = 0
        ElseIf cmbVerifikacija.SelectedIndex = 2 Then
            BarajVerifikacijaOd = 1
            BarajVerifikacijaDo = 1
        ElseIf cmbVerifikacija.SelectedIndex = 3 Then
            BarajVerifikacijaOd = 2
            BarajVerifikacijaDo = 2
        ElseIf cmbVerifikacija.SelectedIndex = 4 Then
            BarajVerifikacijaOd = 3
            BarajVerifikacijaDo = 3
        End If
    End Sub

    ''' <summary>
    ''' Records vreData or vreDosie in SQLPodredi from whichever radio button is checked. With
    ''' neither checked, the old value stays.
    ''' </summary>
    Private Sub PopolniPodredi()
        If rbData.Checked = True Then
            SQLPodredi = "vreData"
        ElseIf rbVraboten.Checked = True Then
            SQLPodredi = "vreDosie"
        End If
    End Sub

    ''' <summary>
    ''' Prepares all shared filter state before PopolniGrid runs. It fills the four Baraj ranges,
    ''' reloads DataOd and DataDo from the pickers, and writes SQLSelekcija for the current period
    ''' mode.
    ''' </summary>
    Private Sub PopolniSqlSelekcija()
        ' The range helpers run first because every SQLSelekcija text below splices in their
        ' values.
        PoponiPodatociKorisnik()
        PopolniPodatociAktivnosti()
        PopolniPodatociAktivnosti()
        PopolniPodatociLokacija()
        PopolniPodatociVerifikacija()

        ' This first text uses DataOd and DataDo as they stood before the pickers are read. Every
        ' branch below replaces it, so the stored value reflects the pickers.
        SQLSelekcija = "vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost >= '" & BarajAktivnostOd & "' AND vreAktivnost <='" & BarajAktivnostDo & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"

        ' Reads both pickers. In day mode the branch below then sets both ends to the start
        ' picker.
        DataOd = txtDataOd.Value
        DataDo = txtDataDo.Value
        If cmbPeriod.SelectedIndex = 1 Then 'Ако е Период е поставен на ден тогаш DataOd = DataDo
            DataOd = txtDataOd.Value
            DataDo = txtDataOd.Value
            SQLSelekcija = "vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost >= '" & BarajAktivnostOd & "' AND vreAktivnost <='" & BarajAktivnostDo & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"
        ElseIf cmbPeriod.SelectedIndex = 3 Then 'Ако е Период е поставен на месец тогаш DataOd ги зема податоците и дава
            ' Month mode matches on the month and the year of DataOd.
            SQLSelekcija = "vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost >= '" & BarajAktivnostOd & "' AND vreAktivnost <='" & BarajAktivnostDo & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "'"
        Else
            ' Modes 0, 2 and 4 use the inclusive range from DataOd to DataDo as just read from the
            ' pickers. In week mode that range spans seven calendar days.
            SQLSelekcija = "vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost >= '" & BarajAktivnostOd & "' AND vreAktivnost <='" & BarajAktivnostDo & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the filter state, then the summary grid and the print table. PopolniSqlSelekcija
    ''' must come first, since PopolniGrid reads the SQLSelekcija text and the Baraj ranges it sets.
    ''' </summary>
    Private Sub btnPrikazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrikazi.Click
        PopolniSqlSelekcija()
        PopolniGrid()
    End Sub

    Private Sub btnIzlezi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlezi.Click
        Me.Close()
    End Sub

    'Постапка за пресметка на вкупниот број на вработени за една активност во даден период при соодветното барање
    Private Sub BrojVraboteniEdnaAktivnost()
        Dim SQLstring As String = ""

        ' Counts the distinct employees who logged NajdeAktivnost under the current filters. The
        ' counter starts at zero because the field carries over from the previous activity.
        BrVrabEdnaAktivnost = 0
        Dim SqlConn As New SqlConnection
        Dim sqlcmd As New SqlCommand
        SqlConn.ConnectionString = Konekcija
        Dim SqlReader As SqlDataReader

        ' There are three privilege variants, each with three period variants. Day mode sets both
        ' ends to the start picker, month mode matches MONTH and YEAR of DataOd, and other modes
        ' use DataOd to DataDo. Only vreDosie is selected, so each row read is one distinct
        ' employee.
        If KorisnikPrivilegii = 2 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value
                SQLstring = "SELECT DISTINCT(vreDosie) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'  AND (" & PrivilegiiDelEdinicaCelTekst & ") ORDER BY vreDosie"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT DISTINCT(vreDosie) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "'  AND (" & PrivilegiiDelEdinicaCelTekst & ")"

            Else 'ист
                SQLstring = "SELECT DISTINCT(vreDosie) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'  AND (" & PrivilegiiDelEdinicaCelTekst & ") ORDER BY vreDosie"
            End If
        ElseIf KorisnikPrivilegii = 3 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SQLstring = "SELECT DISTINCT(vreDosie) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'  AND (" & PrivilegiiLokaciiCelTekst & ") ORDER BY vreDosie"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT DISTINCT(vreDosie) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "'  AND (" & PrivilegiiLokaciiCelTekst & ")"

            Else 'Ист
                SQLstring = "SELECT DISTINCT(vreDosie) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'  AND (" & PrivilegiiLokaciiCelTekst & ") ORDER BY vreDosie"
            End If
        Else
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value
                SQLstring = "SELECT DISTINCT(vreDosie) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' ORDER BY vreDosie"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT DISTINCT(vreDosie) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "'"

            Else 'ист
                SQLstring = "SELECT DISTINCT(vreDosie) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' ORDER BY vreDosie"
            End If

        End If

        sqlcmd.CommandText = SQLstring
        sqlcmd.Connection = SqlConn
        SqlConn.Open()
        sqlcmd = New SqlCommand(SQLstring, SqlConn)
        ' This reader's connection is separate from the one PopolniGrid is still reading from.
        SqlReader = sqlcmd.ExecuteReader

        ' The count is the number of rows read; with no rows it stays 0.
        If SqlReader.HasRows Then
            While SqlReader.Read
                Try
                    BrVrabEdnaAktivnost = BrVrabEdnaAktivnost + 1
                Catch ex As Exception
                End Try
            End While
        End If
        SqlConn.Close()

        ' Refresh repaints the label at once, since this runs inside the PopolniGrid loop before
        ' the form gets a chance to redraw.
        lblVraboteni.Text = "Број на вработени: " & BrVrabEdnaAktivnost
        lblVraboteni.Refresh()
    End Sub
    'Постапка за пресметка на вкупниот број на денови работени за една активност при соодветното барање
    Private Sub BrojDenoviEdnaAktivnost()
        ' Counts the distinct dates on which NajdeAktivnost was logged under the current filters,
        ' restarting from zero for each activity. Dates are counted across all matching employees,
        ' so two people on the same date count once.
        BrDenEdnaAktivnost = 0
        Dim SQLstring As String = ""
        Dim SqlConn As New SqlConnection
        Dim sqlcmd As New SqlCommand
        SqlConn.ConnectionString = Konekcija
        Dim SqlReader As SqlDataReader
        ' The query variants follow the same privilege and period split as
        ' BrojVraboteniEdnaAktivnost, selecting vreData instead of vreDosie.
        If KorisnikPrivilegii = 2 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SQLstring = "SELECT DISTINCT(vreData) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND  vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ")"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT DISTINCT(vreData) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND  vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ")"

            Else 'Ист
                SQLstring = "SELECT DISTINCT(vreData) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND  vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ")"
            End If
        ElseIf KorisnikPrivilegii = 3 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SQLstring = "SELECT DISTINCT(vreData) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND  vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiLokaciiCelTekst & ")"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT DISTINCT(vreData) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND  vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "' AND (" & PrivilegiiLokaciiCelTekst & ")"

            Else 'Ист
                SQLstring = "SELECT DISTINCT(vreData) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND  vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiLokaciiCelTekst & ")"
            End If
        Else
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SQLstring = "SELECT DISTINCT(vreData) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT DISTINCT(vreData) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "'"

            Else 'Ист
                SQLstring = "SELECT DISTINCT(vreData) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"
            End If

        End If

        sqlcmd.CommandText = SQLstring
        sqlcmd.Connection = SqlConn
        SqlConn.Open()
        sqlcmd = New SqlCommand(SQLstring, SqlConn)
        SqlReader = sqlcmd.ExecuteReader

        ' Each row is one distinct date; with no rows the count stays 0.
        If SqlReader.HasRows Then
            While SqlReader.Read
                Try
                    BrDenEdnaAktivnost = BrDenEdnaAktivnost + 1

                Catch ex As Exception
                End Try
            End While
        End If
        SqlConn.Close()
        ' This writes the day count into lblVraboteni, replacing the employee count written just
        ' before in the PopolniGrid loop.
        lblVraboteni.Text = "Број на вработени: " & BrDenEdnaAktivnost
        lblVraboteni.Refresh()
    End Sub

    'За пресметка на вкупно потрошеното време
    Private Sub PrvCas()
        ' PrvCas sums vreCas for NajdeAktivnost under the current filters into VkCasovi. It does
        ' not reset VkCasovi itself, so it relies on PrikaziVkVreme zeroing it first.
        Dim SqlConn As New SqlConnection
        Dim sqlcmd As New SqlCommand
        SqlConn.ConnectionString = Konekcija
        Dim SqlReader As SqlDataReader
        Dim SQLstring As String

        ' Same privilege and period split as the counting methods; the SUM returns a single row.
        If KorisnikPrivilegii = 2 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value
                SQLstring = "SELECT SUM(vreCas) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND  vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ")"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT SUM(vreCas) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ")"

            Else 'ист
                SQLstring = "SELECT SUM(vreCas) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ")"
            End If
        ElseIf KorisnikPrivilegii = 3 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SQLstring = "SELECT SUM(vreCas) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiLokaciiCelTekst & ")"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT SUM(vreCas) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "' AND (" & PrivilegiiLokaciiCelTekst & ")"

            Else 'ист
                SQLstring = "SELECT SUM(vreCas) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiLokaciiCelTekst & ")"
            End If
        Else
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SQLstring = "SELECT SUM(vreCas) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT SUM(vreCas) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "'"

            Else 'ист
                SQLstring = "SELECT SUM(vreCas) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"
            End If
        End If

        sqlcmd.CommandText = SQLstring
        sqlcmd.Connection = SqlConn
        SqlConn.Open()
        sqlcmd = New SqlCommand(SQLstring, SqlConn)
        SqlReader = sqlcmd.ExecuteReader

        ' SUM over no matching rows gives NULL, and CInt then throws. The Catch ignores it, so
        ' VkCasovi keeps the 0 that PrikaziVkVreme set.
        If SqlReader.HasRows Then
            While SqlReader.Read
                Try
                    VkCasovi = CInt(SqlReader.GetValue(0))
                Catch ex As Exception
                End Try
            End While
        End If
        SqlConn.Close()
    End Sub
    ''' <summary>
    ''' Works like PrvCas but sums vreMin, leaving the minute total in VkMinuti. Minutes are not
    ''' folded into hours here; PrikaziVkVreme does that.
    ''' </summary>
    Private Sub PosledenCas()
        Dim SQLstring As String = ""
        Dim SqlConn As New SqlConnection
        Dim sqlcmd As New SqlCommand
        SqlConn.ConnectionString = Konekcija
        Dim SqlReader As SqlDataReader

        If KorisnikPrivilegii = 2 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SQLstring = "SELECT SUM(vreMin) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND  vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ")"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT SUM(vreMin) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ")"

            Else 'ист
                SQLstring = "SELECT SUM(vreMin) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiDelEdinicaCelTekst & ")"
            End If
        ElseIf KorisnikPrivilegii = 3 Then
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SQLstring = "SELECT SUM(vreMin) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiLokaciiCelTekst & ")"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT SUM(vreMin) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "' AND (" & PrivilegiiLokaciiCelTekst & ")"

            Else 'Ист
                SQLstring = "SELECT SUM(vreMin) FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc AND vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "' AND (" & PrivilegiiLokaciiCelTekst & ")"
            End If
        Else
            If cmbPeriod.SelectedIndex = 1 Then 'Den
                DataOd = txtDataOd.Value
                DataDo = txtDataOd.Value

                SQLstring = "SELECT SUM(vreMin) FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"

            ElseIf cmbPeriod.SelectedIndex = 3 Then 'Месечен
                SQLstring = "SELECT SUM(vreMin) FROM  dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "'"

            Else 'ист
                SQLstring = "SELECT SUM(vreMin)FROM dRabVreme WHERE vreDosie >= '" & BarajKorisnikOd & "' AND vreDosie <='" & BarajKorisnikDo & "' AND vreAktivnost = '" & NajdeAktivnost & "' AND vreLokacija >= '" & BarajLokacijaOd & "' AND vreLokacija <='" & BarajLokacijaDo & "' AND vreOdobreno >= '" & BarajVerifikacijaOd & "' AND vreOdobreno <='" & BarajVerifikacijaDo & "' AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"
            End If
        End If

        sqlcmd.CommandText = SQLstring
        sqlcmd.Connection = SqlConn
        SqlConn.Open()
        sqlcmd = New SqlCommand(SQLstring, SqlConn)
        SqlReader = sqlcmd.ExecuteReader

        If SqlReader.HasRows Then
            While SqlReader.Read
                Try
                    ' A NULL sum fails the conversion and leaves VkMinuti at 0.
                    VkMinuti = CInt(SqlReader.GetValue(0))
                Catch ex As Exception
                End Try
            End While
        End If
        SqlConn.Close()
    End Sub
    ''' <summary>
    ''' Builds the total time text for NajdeAktivnost: it zeroes both totals, sums hours then
    ''' minutes, and moves whole hours out of the minutes. For example, 5 hours and 135 minutes give
    ''' PomX 2, so the result is 7 hours and 135 - 120 = 15 minutes, shown as 7 часови и 15 минути.
    ''' </summary>
    Private Sub PrikaziVkVreme()
        VkCasovi = 0
        VkMinuti = 0

        PrvCas()
        PosledenCas()

        Dim PomX As Integer

        ' Below 60 the minutes are shown unchanged; for example, 45 minutes stays 45.
        If VkMinuti >= 60 Then
            ' The / operator divides as floating point and Int drops the fraction, so 135 / 60 =
            ' 2.25 becomes 2.
            PomX = CInt(Int(VkMinuti / 60))
            VkCasovi = VkCasovi + PomX
            Dim PomVkMinuti As Integer
            PomVkMinuti = Int(VkMinuti - (PomX * 60))
            VkVreme = CStr(VkCasovi) + " часови и " + CStr(PomVkMinuti) + " минути"
        Else
            VkVreme = CStr(VkCasovi) + " часови и " + CStr(VkMinuti) + " минути"
        End If
    End Sub

    'Грижа за спресдуванје со CrystalReports
    Private Sub BrisiPrintSql()
        ' Empties dPrintSQL with no condition, removing every row in that table whatever wrote it,
        ' before PopolniGrid writes new ones.
        Dim SqlConn1 As New SqlConnection
        Dim SqlCmd1 As New SqlCommand
        Dim StrSqlPrint As String = "DELETE FROM dPrintSQL"

        SqlConn1.ConnectionString = Konekcija
        SqlCmd1.CommandText = StrSqlPrint
        SqlCmd1.Connection = SqlConn1
        SqlConn1.Open()
        SqlCmd1.ExecuteNonQuery()
        SqlConn1.Close()
    End Sub

    ''' <summary>
    ''' PrintSQL, Tabela and Report start at the standard summary; the PopolniGrid loop chooses the
    ''' report of the mode shown.
    ''' </summary>
    Private Sub Pecati()
        ' Prints whatever the last PopolniGrid run left in dPrintSQL. It does not rerun the
        ' queries, so the report reflects the last Prikazi click, not the current filter controls.
        Dim rptReport As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim dsPrint As New DataSet
        Dim daPrint As New SqlDataAdapter
        Dim ConnPrint As New SqlConnection
        ConnPrint.ConnectionString = Konekcija

        ' The print rows are read into a DataSet table named by Tabela, which the report then uses
        ' as its data through SetDataSource.
        daPrint.SelectCommand = New SqlCommand(PrintSQL, ConnPrint)
        daPrint.Fill(dsPrint, Tabela)

        ' The report file is looked up by name under PatekaPrint. A missing file raises an
        ' exception with the full path, and nothing is shown.
        Dim reportPath As String = PatekaPrint & "\" & Report
        If Not File.Exists(reportPath) Then
            Throw New Exception("Unable to locate report file:" & Chr(13) & Chr(10) & reportPath)
        Else
            rptReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
            rptReport.Load(reportPath)
            ' The report's first data source connection is pointed at the configured server and
            ' database before VerifyDatabase checks the report's tables against that database.
            rptReport.DataSourceConnections.Item(0).SetConnection(Server1, Baza, UserBaza, PassBaza)
            rptReport.VerifyDatabase()
            ' SetDataSource makes the report read the DataSet rows just filled instead of querying
            ' on its own.
            rptReport.SetDataSource(dsPrint)
            frmPreglediCr.Text = "Прегледи"
            frmPreglediCr.StartPosition = FormStartPosition.CenterScreen
            frmPreglediCr.CrystalReportViewer1.ShowRefreshButton = False
            frmPreglediCr.CrystalReportViewer1.ShowCloseButton = False
            frmPreglediCr.CrystalReportViewer1.ShowGroupTreeButton = False
            frmPreglediCr.CrystalReportViewer1.ReportSource = rptReport
            ' The viewer form opens centered as an MDI child of frmGlavna, with its refresh, close
            ' and group tree buttons hidden.
            frmPreglediCr.MdiParent = frmGlavna
            frmPreglediCr.Show()
        End If
    End Sub
    'Потпрограма за печатење на Збиен изветај
    Private Sub btnPregledZbiren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPregledZbiren.Click
        ' Prints the summary rows written by the last PopolniGrid run.
        Pecati()
    End Sub

    ''' <summary>
    ''' ComboBoxPrenos is set to this combo on every key press, not only on F2. F2 reopens the
    ''' lookup form as a child of frmGlavna, fills it with employees and sets Prebaraj to 1.
    ''' </summary>
    Private Sub cmbVraboten_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbVraboten.KeyDown
        ComboBoxPrenos = cmbVraboten
        If e.KeyCode = Keys.F2 Then
            ' The lookup's default instance is closed first, so each F2 shows a newly created form
            ' rather than the one already open.
            frmPrikazSifrarnik.Close()
            frmPrikazSifrarnik.MdiParent = frmGlavna
            frmPrikazSifrarnik.Show()
            PopolniGridVraboteni()
            Prebaraj = 1
        End If
    End Sub

    ''' <summary>
    ''' Same as the employee lookup but for activities, with ComboBoxPrenos pointing at cmbAktivnost
    ''' and Prebaraj set to 3.
    ''' </summary>
    Private Sub cmbAktivnost_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAktivnost.KeyDown
        ComboBoxPrenos = cmbAktivnost
        If e.KeyCode = Keys.F2 Then
            frmPrikazSifrarnik.Close()
            frmPrikazSifrarnik.MdiParent = frmGlavna
            frmPrikazSifrarnik.Show()
            PopolniGridAktivnosti()
            Prebaraj = 3
        End If
    End Sub

    ''' <summary>
    ''' The button opens the employee lookup the same way F2 does in the combo, including setting
    ''' ComboBoxPrenos and Prebaraj 1.
    ''' </summary>
    Private Sub btnVraboten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVraboten.Click
        ComboBoxPrenos = cmbVraboten
        frmPrikazSifrarnik.Close()
        frmPrikazSifrarnik.MdiParent = frmGlavna
        frmPrikazSifrarnik.Show()
        PopolniGridVraboteni()
        Prebaraj = 1
    End Sub

    ''' <summary>
    ''' The button opens the activity lookup the same way F2 does in its combo, including setting
    ''' ComboBoxPrenos and Prebaraj 3.
    ''' </summary>
    Private Sub btnAktivnost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAktivnost.Click
        ComboBoxPrenos = cmbAktivnost
        frmPrikazSifrarnik.Close()
        frmPrikazSifrarnik.MdiParent = frmGlavna
        frmPrikazSifrarnik.Show()
        PopolniGridAktivnosti()
        Prebaraj = 3
    End Sub

    Private Sub btnPregledEdinecen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPregledEdinecen.Click

    End Sub
End Class
