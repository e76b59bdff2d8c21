' Shows a period review of work-time entries from dRabVreme. The user picks a period kind, dates
' and filters, then btnPrikazi builds the shared WHERE fragment SQLSelekcija. PopolniGrid then
' lists one row per day, dossier and status, with that day's time and entry count, and finishes
' with footer counts and a grand total. Selecting a grid row loads that day's entries into
' gridBaza1. Much state passes through form fields: Den and ZaDosie must be set before the per-day
' helpers run, and SQLSelekcija and SQLPrivilegii must exist before any count or report.
' btnPregledEdinecen turns the day or week view into a Crystal report, the week one through rows
' staged in dPrintSQL.
Imports System.Data.sqlclient

Public Class frmPeriodicenPregled
    ''' <summary>
    ''' Start and end of the period. Load sets both to today, txtDataOd_ValueChanged keeps DataOd in
    ''' step with its picker, and PopolniSqlSelekcija reads both pickers again before building the
    ''' date condition.
    ''' </summary>
    Dim DataOd As Date
    Dim DataDo As Date
    ''' <summary>
    ''' Per-day sums that PrvCas and PosledenCas write for the current Den and ZaDosie.
    ''' PrikaziVkVreme resets them to 0, carries minutes into hours and leaves the text in VkVreme.
    ''' </summary>
    Dim VkCasovi As Integer = 0
    Dim VkMinuti As Integer = 0
    Dim VkVreme As String = ""
    ''' <summary>
    ''' Period-wide counterparts of the per-day sums, filled by VkupnoCas and VkupnoMinuti over
    ''' SQLSelekcija plus SQLPrivilegii and formatted into SeVkVreme.
    ''' </summary>
    Dim SeVkCasovi As Integer = 0
    Dim SeVkMinuti As Integer = 0
    Dim SeVkVreme As String = ""
    ''' <summary>
    ''' Day and dossier of the row being processed. PopolniGrid and SpremiNedelen set them from each
    ''' reader row before calling PrikaziVkVreme and KolkuAktivnosti, which read them, so those
    ''' helpers answer only for the row last set.
    ''' </summary>
    Dim Den As Date
    Dim SeVkVraboteni As Integer = 0
    Dim SeVkAktivnosti As Integer = 0
    Dim SeVkProekti As Integer = 0
    Dim ZaDosie As Integer = 0
    Dim DosieImePrezime As String = ""
    ''' <summary>
    ''' Status code vreOdobreno of the current grid row and its display text. OdobrenoStr is
    ''' assigned only for codes 0 to 3, so any other code keeps the previous row's text.
    ''' </summary>
    Dim Odobreno As Integer = 0
    Dim OdobrenoStr As String = ""
    ''' <summary>
    ''' Day and dossier of the gridBaza row last selected. PopolniGrid1 reads them back from cells 1
    ''' and 2, and SpremiDneven uses them for the day report.
    ''' </summary>
    Dim OdGridData As Date
    Dim OdGridDosie As Integer = 0
    Dim VkBrojAktivnosti As Integer = 0
    ''' <summary>
    ''' Inclusive lower and upper bounds per filter, set by the PopolniPodatoci methods. One chosen
    ''' key gives equal bounds, the combo value 0 gives 0 to 9999, and the verification bounds span
    ''' status codes 0 to 3.
    ''' </summary>
    Dim OdbranKorisnikOd As Integer = 0
    Dim OdbranKorisnikDo As Integer = 0
    Dim OdbranaAktivnostOd As Integer = 0
    Dim OdbranProektOd As Integer = 0
    Dim OdbranaLokacijaOd As Integer = 0
    Dim OdbranaVerifikacijaOd As Integer = 0
    Dim OdbranaAktivnostDo As Integer = 0
    Dim OdbranProektDo As Integer = 0
    Dim OdbranaLokacijaDo As Integer = 0
    Dim OdbranaVerifikacijaDo As Integer = 0

    ''' <summary>
    ''' WHERE fragment without a leading AND. PopolniSqlSelekcija builds it, and the grid, count,
    ''' total and weekly report queries append it after "AND ".
    ''' </summary>
    Dim SQLSelekcija As String = ""
    ' The privilege condition of the grid query, which the footer counts and the total take too.
    Dim SQLPrivilegii As String = ""
    ''' <summary>
    ''' Column for the grid's ORDER BY, vreData or vreDosie, set by PopolniPodredi from the radio
    ''' buttons.
    ''' </summary>
    Dim SQLPodredi As String = ""

    ''' <summary>
    ''' Report file name, DataSet table name and select text that Pecati uses. SpremiDneven or
    ''' SpremiNedelen sets all three before Pecati runs.
    ''' </summary>
    Dim Report As String
    Dim Tabela As String
    Dim PrintSQL As String

    Private Sub frmPeriodicenPregled_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataOd = Now.Date
        DataDo = Now.Date
        ' Grid ordered by date at start. Checking rbData below also runs PopolniPodredi, which
        ' sets the same value.
        SQLPodredi = "vreData"
        ' The combos are bound here, so PopolniSqlSelekcija can later read their SelectedValue.
        ' Each value column feeds a filter bound, where the value 0 means no restriction.
        Call PopolniVraboten()
        Call PopolniAktivnosti()
        Call PopolniProekti()
        Call PopolniLokacii()
        cmbVerifikacija.SelectedIndex = 0
        ' DataOd and DataDo already hold today when this runs, and setting the index raises
        ' cmbPeriod_SelectedIndexChanged, which copies them into the pickers. Index 2 opens in the
        ' week view with Do at today plus 6.
        cmbPeriod.SelectedIndex = 2
        rbData.Checked = True
    End Sub
    Private Sub PopolniVraboten()
        ImePrezimePregled()
        cmbVraboten.DataSource = dsImePrezimePregled.Tables(0)
        cmbVraboten.DisplayMember = "ImePrezime"
        cmbVraboten.ValueMember = "korKluc"
    End Sub
    Private Sub PopolniAktivnosti()
        VidoviAktivnosti()
        cmbAktivnost.DataSource = dsAktivnosti.Tables(0)
        cmbAktivnost.DisplayMember = "aktIme"
        cmbAktivnost.ValueMember = "aktKluc"
    End Sub
    Private Sub PopolniProekti()
        VidoviProekti()
        cmbProekt.DataSource = dsProekti.Tables(0)
        cmbProekt.DisplayMember = "proekt"
        cmbProekt.ValueMember = "proKluc"
    End Sub
    Private Sub PopolniLokacii()
        VidoviLokacii()
        cmbLokacija.DataSource = dsLokacii.Tables(0)
        cmbLokacija.DisplayMember = "lokIme"
        cmbLokacija.ValueMember = "lokKluc"
    End Sub
    ''' <summary>
    ''' Sums vreCas over the entries of ZaDosie on Den, leaving out activity 2000, into VkCasovi.
    ''' SUM returns one row even when nothing matches, with a NULL value. Assigning that DBNull to
    ''' the Integer throws inside the Try, so VkCasovi keeps the 0 set by PrikaziVkVreme.
    ''' </summary>
    Private Sub PrvCas()
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand

        skonekcija.ConnectionString = Konekcija
        Dim DataRdr As SqlDataReader
        Dim sqlSonda As String = "SELECT SUM(vreCas) FROM dRabVreme where vreDosie =" & ZaDosie & " AND vreData = '" & Format(Den, "MM-dd-yyyy") & "' AND vreAktivnost <> 2000"

        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)
        DataRdr = scmd.ExecuteReader()
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                Try
                    VkCasovi = DataRdr.GetValue(0)

                Catch ex As Exception
                End Try
            Loop
        End If
        skonekcija.Close()
    End Sub
    ''' <summary>
    ''' Same query shape as PrvCas but sums vreMin into VkMinuti. Minutes are not carried into hours
    ''' here; PrikaziVkVreme does that.
    ''' </summary>
    Private Sub PosledenCas()
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand

        skonekcija.ConnectionString = Konekcija
        Dim DataRdr As SqlDataReader
        Dim sqlSonda As String = "SELECT SUM(vreMin) FROM dRabVreme where vreDosie =" & ZaDosie & " AND vreData = '" & Format(Den, "MM-dd-yyyy") & "' AND vreAktivnost <> 2000"

        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)
        DataRdr = scmd.ExecuteReader()
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                Try
                    VkMinuti = DataRdr.GetValue(0)

                Catch ex As Exception
                End Try
            Loop
        End If
        skonekcija.Close()
    End Sub
    Private Sub PrikaziVkVreme()
        Dim VkMinutiBroj As Integer

        ' The reset is needed because a NULL sum leaves the fields untouched. Without it, a day
        ' with no entries would show the previous row's time.
        VkCasovi = 0
        VkMinuti = 0
        Call PrvCas()
        Call PosledenCas()

        ' Whole hours inside the minutes move to the hours, and the rest stays as minutes. For
        ' example, 7 hours and 135 minutes give Int(135 / 60) = 2, so 9 hours, and 135 - 120 = 15
        ' minutes.
        If VkMinuti >= 60 Then

            VkMinutiBroj = Int(VkMinuti / 60)
            VkCasovi = VkCasovi + VkMinutiBroj
            Dim VkMinutiBroj2 As Integer
            VkMinutiBroj2 = Int((VkMinuti - (VkMinutiBroj * 60)))
            VkVreme = VkCasovi & " часови и " & VkMinutiBroj2 & " минути"

        Else

            VkVreme = VkCasovi & " часови и " & VkMinuti & " минути"

        End If

    End Sub
    ''' <summary>
    ''' Period-wide hour sum over the same filter and privilege condition as the grid. The join with
    ''' dKorisnici matches the grid query's FROM, so the SQLPrivilegii built for that query fits
    ''' here too.
    ''' </summary>
    Private Sub VkupnoCas()
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand

        skonekcija.ConnectionString = Konekcija
        Dim DataRdr As SqlDataReader

        Dim sqlSonda As String = "SELECT SUM(vreCas) FROM dRabVreme, dKorisnici " & "WHERE vreDosie = korKluc AND " & SQLSelekcija & SQLPrivilegii
        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)

        DataRdr = scmd.ExecuteReader()
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                Try

                    SeVkCasovi = DataRdr.GetValue(0)

                Catch ex As Exception
                End Try
            Loop
        End If
        skonekcija.Close()

    End Sub
    ''' <summary>
    ''' Minutes counterpart of VkupnoCas, written into SeVkMinuti. A NULL sum leaves the 0 set by
    ''' PrikaziSeVkupnoVreme.
    ''' </summary>
    Private Sub VkupnoMinuti()
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand

        skonekcija.ConnectionString = Konekcija
        Dim DataRdr As SqlDataReader

        Dim sqlSonda As String = "SELECT SUM(vreMin) FROM dRabVreme, dKorisnici " & "WHERE vreDosie = korKluc AND " & SQLSelekcija & SQLPrivilegii
        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)

        DataRdr = scmd.ExecuteReader()
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                Try

                    SeVkMinuti = DataRdr.GetValue(0)

                Catch ex As Exception
                End Try
            Loop
        End If
        skonekcija.Close()
    End Sub
    ''' <summary>
    ''' Computes the period total over SQLSelekcija and SQLPrivilegii, with the same carry of minutes
    ''' into hours as PrikaziVkVreme, and shows it in lblvreme.
    ''' </summary>
    Private Sub PrikaziSeVkupnoVreme()
        Dim VkMinutiBroj As Integer

        ' Reset needed because VkupnoCas and VkupnoMinuti leave these fields unchanged when their
        ' sum is NULL.
        SeVkCasovi = 0
        SeVkMinuti = 0
        Call VkupnoCas()
        Call VkupnoMinuti()

        If SeVkMinuti >= 60 Then

            VkMinutiBroj = Int(SeVkMinuti / 60)
            SeVkCasovi = SeVkCasovi + VkMinutiBroj
            Dim VkMinutiBroj2 As Integer
            VkMinutiBroj2 = Int((SeVkMinuti - (VkMinutiBroj * 60)))
            SeVkVreme = SeVkCasovi & " часови и " & VkMinutiBroj2 & " минути"

        Else

            SeVkVreme = SeVkCasovi & " часови и " & SeVkMinuti & " минути"

        End If
        lblvreme.Text = "Вкупно изработени: " & SeVkVreme
        lblvreme.Refresh()
    End Sub
    ''' <summary>
    ''' Counts distinct dossiers among the filtered entries by reading the DISTINCT rows one by one.
    ''' ORDER BY only sorts and does not change the count, and an empty result leaves 0.
    ''' </summary>
    Private Sub KolkuVkVraboteni()
        SeVkVraboteni = 0
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand

        skonekcija.ConnectionString = Konekcija
        Dim DataRdr As SqlDataReader

        Dim sqlSonda As String = "SELECT DISTINCT(vreDosie) FROM dRabVreme, dKorisnici " & "WHERE vreDosie = korKluc AND " & SQLSelekcija & SQLPrivilegii & " ORDER BY vreDosie"
        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)

        DataRdr = scmd.ExecuteReader()
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                Try
                    SeVkVraboteni = SeVkVraboteni + 1
                Catch ex As Exception
                End Try
            Loop
        End If
        skonekcija.Close()

        ' Refresh repaints the label at once, as the remaining footer queries still run on the UI
        ' thread.
        lblVraboteni.Text = "Број на вработени: " & SeVkVraboteni
        lblVraboteni.Refresh()

    End Sub
    ''' <summary>
    ''' Same counting as KolkuVkVraboteni, over distinct vreAktivnost values.
    ''' </summary>
    Private Sub KolkuVkAktivnosti()
        SeVkAktivnosti = 0
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand

        skonekcija.ConnectionString = Konekcija
        Dim DataRdr As SqlDataReader

        Dim sqlSonda As String = "SELECT DISTINCT(vreAktivnost) FROM dRabVreme, dKorisnici " & "WHERE vreDosie = korKluc AND " & SQLSelekcija & SQLPrivilegii & " ORDER BY vreAktivnost"
        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)

        DataRdr = scmd.ExecuteReader()
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                Try
                    SeVkAktivnosti = SeVkAktivnosti + 1
                Catch ex As Exception
                End Try
            Loop
        End If
        skonekcija.Close()

        lblAktivnosti.Text = "Број на активности: " & SeVkAktivnosti
        lblAktivnosti.Refresh()
    End Sub
    ''' <summary>
    ''' Same counting as KolkuVkVraboteni, over distinct vreProekt values.
    ''' </summary>
    Private Sub KolkuVkProekti()
        SeVkProekti = 0
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand

        skonekcija.ConnectionString = Konekcija
        Dim DataRdr As SqlDataReader

        Dim sqlSonda As String = "SELECT DISTINCT(vreProekt) FROM dRabVreme, dKorisnici " & "WHERE vreDosie = korKluc AND " & SQLSelekcija & SQLPrivilegii & " ORDER BY vreProekt"
        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)

        DataRdr = scmd.ExecuteReader()
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                Try
                    SeVkProekti = SeVkProekti + 1
                Catch ex As Exception
                End Try
            Loop
        End If
        skonekcija.Close()

        lblProekti.Text = "Број на проекти: " & SeVkProekti
        lblProekti.Refresh()
    End Sub
    ''' <summary>
    ''' COUNT always returns one row, so the start value 1 is replaced by the count, which is 0 for
    ''' a day with no entries for ZaDosie. Unlike PrvCas and PosledenCas, no activity is left out,
    ''' so entries with activity 2000 are counted.
    ''' </summary>
    Private Sub KolkuAktivnosti()
        VkBrojAktivnosti = 1
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand

        skonekcija.ConnectionString = Konekcija
        Dim DataRdr As SqlDataReader
        ' Stores the number of entries of the day and dossier, which feeds the "# Акт." column.
        Dim sqlSonda As String = "SELECT COUNT(vreKluc) FROM dRabVreme WHERE vreData = '" & Format(Den, "yyyy/MM/dd") & "' AND vreDosie = '" & ZaDosie & "'"

        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)
        DataRdr = scmd.ExecuteReader()
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                Try
                    VkBrojAktivnosti = DataRdr.GetValue(0)

                Catch ex As Exception
                    ' A value that cannot be converted gives 0.
                    VkBrojAktivnosti = 0
                End Try
            Loop
        Else
            VkBrojAktivnosti = 0
        End If
        skonekcija.Close()
    End Sub
    ''' <summary>
    ''' Lays out the date pickers per period kind. Index 0 shows both pickers with the stored dates,
    ''' 1 a single day through Od, 2 a week with Do locked, 3 a month chosen through Od, and 4 both
    ''' pickers editable. Setting txtDataOd.Value raises txtDataOd_ValueChanged, which refreshes
    ''' DataOd and, in the week view, DataDo.
    ''' </summary>
    Private Sub cmbPeriod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPeriod.SelectedIndexChanged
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
        ElseIf cmbPeriod.SelectedIndex = 1 Then
            With txtDataOd
                .Visible = True
                .Enabled = True
                .Format = DateTimePickerFormat.Short
                .Value = DataOd
            End With
            With txtDataDo
                ' In the day view Do is hidden. PopolniSqlSelekcija then uses Od for both bounds,
                ' so the hidden value does not matter.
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
        ElseIf cmbPeriod.SelectedIndex = 2 Then
            With txtDataOd
                .Visible = True
                .Enabled = True
                .Format = DateTimePickerFormat.Short
                .Value = DataOd
            End With
            With txtDataDo
                .Visible = True
                .Enabled = False
                ' Do shows Od + 6, seven days inclusive, and stays disabled so the week cannot be
                ' stretched by hand.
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
        ElseIf cmbPeriod.SelectedIndex = 3 Then
            With txtDataOd
                .Visible = True
                .Enabled = True
                ' The custom format MMMM shows only the month name. The picker Value still carries
                ' the day and year, and PopolniSqlSelekcija compares the month and year.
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
        ElseIf cmbPeriod.SelectedIndex = 4 Then
            With txtDataOd
                .Visible = True
                .Enabled = True
                ' Neither picker Value is reset here, so both keep what they last showed.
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
    Private Sub txtDataOd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataOd.ValueChanged
        DataOd = txtDataOd.Value
        ' In the week view, Do is kept at Od + 6 on every change of Od. In the other views the Do
        ' picker keeps the date the user chose.
        If cmbPeriod.SelectedIndex = 2 Then
            DataDo = DateAdd(DateInterval.Day, 6, DataOd)
            txtDataDo.Value = DataDo
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds gridBaza from scratch. The columns are re-added on every call, so the indexes used
    ''' below and the cells PopolniGrid1 reads stay at 0 to 6.
    ''' </summary>
    Private Sub PopolniGrid()

        ' The privilege checks run before the branch below, which appends
        ' PrivilegiiDelEdinicaCelTekst or PrivilegiiLokaciiCelTekst.
        ProveriPrivilegiiDelEdinica()
        ProveriPrivilegiiLokacija()
        ' Running row number shown in column "#", starting at 1 on every refresh.
        Dim RedenBroj As Integer = 1
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand

        Dim DataRdr As SqlDataReader
        Dim sqlSonda As String = ""

        Try
            ' Clearing rows can raise SelectionChanged while CurrentRow is Nothing. The Try in
            ' gridBaza_SelectionChanged absorbs the resulting failure of PopolniGrid1.
            gridBaza.Rows.Clear()
            gridBaza.Columns.Clear()
        Catch ex As Exception

        End Try

        skonekcija.ConnectionString = Konekcija

        With gridBaza

            .Columns.Add(0, "#")
            .Columns.Add(1, "Ден")
            .Columns.Add(2, "Досие")
            .Columns.Add(3, "Име и презиме")
            .Columns.Add(4, "Одработено време")
            .Columns.Add(5, "# Акт.")
            .Columns.Add(6, "Статус")
        End With

        ' KorisnikPrivilegii 2 adds PrivilegiiDelEdinicaCelTekst, 3 adds
        ' PrivilegiiLokaciiCelTekst, and any other value adds no privilege condition.
        If KorisnikPrivilegii = 2 Then
            SQLPrivilegii = " AND (" & PrivilegiiDelEdinicaCelTekst & ")"
            ' DISTINCT with GROUP BY yields one row per day, dossier, name and status. A person
            ' with entries in two statuses on one day therefore gets two rows.
            sqlSonda = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime, vreOdobreno " & _
         " FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc " & _
         " AND " & SQLSelekcija & " AND (" & PrivilegiiDelEdinicaCelTekst & _
         ") GROUP BY vreData, vreDosie, korIme, korPrezime, vreOdobreno ORDER by " & SQLPodredi & If(rbAsc.Checked, " ASC", " DESC")
        ElseIf KorisnikPrivilegii = 3 Then
            SQLPrivilegii = " AND (" & PrivilegiiLokaciiCelTekst & ")"
            sqlSonda = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime, vreOdobreno " & _
        " FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc " & _
        " AND " & SQLSelekcija & " AND (" & PrivilegiiLokaciiCelTekst & _
        ") GROUP BY vreData, vreDosie, korIme, korPrezime, vreOdobreno ORDER by " & SQLPodredi & If(rbAsc.Checked, " ASC", " DESC")
        Else
            SQLPrivilegii = ""
            sqlSonda = "SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime, vreOdobreno " & _
          " FROM dRabVreme, dKorisnici WHERE vreDosie = korKluc " & _
          " AND " & SQLSelekcija & " GROUP BY vreData, vreDosie, korIme, korPrezime, vreOdobreno ORDER by " & SQLPodredi & If(rbAsc.Checked, " ASC", " DESC")
        End If

        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)
        DataRdr = scmd.ExecuteReader()
        ' The reader stays open while the per-row helpers run, so they open connections of their
        ' own.
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                ' Den and ZaDosie must be set before the helper calls below, which read them from
                ' the form fields.
                Den = DataRdr.GetValue(0)
                ZaDosie = DataRdr.GetValue(1)
                DosieImePrezime = DataRdr.GetValue(2).ToString
                Odobreno = DataRdr.GetValue(3)
                ' Codes 0 to 3 are the same ones that cmbVerifikacija indexes 1 to 4 select.
                If Odobreno = 0 Then
                    OdobrenoStr = "Во изработка"
                ElseIf Odobreno = 1 Then
                    OdobrenoStr = "Чека верификација"
                ElseIf Odobreno = 2 Then
                    OdobrenoStr = "Верифицирано неприфатено"
                ElseIf Odobreno = 3 Then
                    OdobrenoStr = "Верифицирано прифатено"
                End If

                ' These helpers filter only by day and dossier, not by SQLSelekcija. The time and
                ' "# Акт." cells therefore cover the person's whole day rather than only the
                ' entries that match the filters. The time leaves out activity 2000; the count
                ' does not.
                Call PrikaziVkVreme()
                Call KolkuAktivnosti()
                ' Each cell holds the value, so the grid shows its text. PopolniGrid1 reads the day
                ' and dossier back from cells 1 and 2 through Value.ToString, so this cell layout and
                ' column order must stay in step with it.
                gridBaza.Rows.Add(RedenBroj, CStr(Den), ZaDosie, DosieImePrezime, VkVreme, VkBrojAktivnosti, OdobrenoStr)
                RedenBroj = RedenBroj + 1

            Loop
        End If

        skonekcija.Close()
        ' Layout is applied after filling because Columns.Clear dropped any earlier column
        ' settings.
        gridBaza.RowHeadersWidth = 20
        gridBaza.RowHeadersVisible = False
        gridBaza.ColumnHeadersVisible = True
        gridBaza.Columns.Item(0).Width = 30
        gridBaza.Columns.Item(1).Width = 60
        gridBaza.Columns.Item(2).Width = 45
        gridBaza.Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridBaza.Columns.Item(3).Width = 170
        gridBaza.Columns.Item(4).Width = 130
        gridBaza.Columns.Item(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gridBaza.Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridBaza.Columns.Item(5).Width = 45
        gridBaza.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza.Columns.Item(6).Width = 135

        ' The footer counts and the total use SQLSelekcija with the privilege condition of the
        ' grid query above.
        Call KolkuVkVraboteni()
        Call KolkuVkAktivnosti()
        Call KolkuVkProekti()
        Call PrikaziSeVkupnoVreme()

    End Sub

    ''' <summary>
    ''' Clicks and selection changes both reload gridBaza1. Any failure in PopolniGrid1, such as
    ''' having no current row, is swallowed without a message.
    ''' </summary>
    Private Sub gridBaza_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridBaza.CellContentClick
        Try
            Call PopolniGrid1()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub gridBaza_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.SelectionChanged
        Try
            Call PopolniGrid1()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Loads the entries of the selected row's day and dossier into gridBaza1, joined with activity
    ''' and project names and ordered by start time. Cell 1 holds the day as text from CStr and is
    ''' converted back to Date here. Cell 2 holds the dossier and is converted to Integer.
    ''' </summary>
    Protected Sub PopolniGrid1()

        OdGridData = gridBaza.CurrentRow.Cells.Item(1).Value.ToString
        OdGridDosie = gridBaza.CurrentRow.Cells.Item(2).Value.ToString

        Dim Konekcija1 As New SqlClient.SqlConnection
        Konekcija1.ConnectionString = Konekcija
        Dim Adapter As SqlClient.SqlDataAdapter
        Dim Cmd1 As New BindingSource
        Dim Ds As DataSet


        ' The inner joins on dAktivnosti and dProekti mean an entry whose activity or project key
        ' has no match does not appear.
        Dim sqlRabVreme As String = "SELECT vreKluc, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin FROM dRabVreme, dAktivnosti, dProekti WHERE vreData = '" & Format(OdGridData, "yyyy/MM/dd") & "' AND vreDosie = '" & OdGridDosie & "' AND proKluc = vreProekt AND vreAktivnost = aktKluc ORDER by vreDataOd"
        Adapter = New SqlClient.SqlDataAdapter(sqlRabVreme, Konekcija1)

        Ds = New DataSet
        Adapter.Fill(Ds, "dRabVreme")

        Cmd1.DataSource = Ds.Tables(0)
        ' Setting DataSource to Nothing first drops the previous binding. The columns are then
        ' generated again from the new table before the index-based layout below.
        gridBaza1.DataSource = Nothing
        gridBaza1.DataSource = Cmd1

        gridBaza1.RowHeadersWidth = 20

        ' Indexes follow the SELECT list: 0 vreKluc, 1 and 2 start and end shown as HH:mm, 3, 4, 6
        ' and 7 hidden keys, 5 aktIme, 8 proSifra, 9 vreOpis, 10 vreCas, 11 vreMin. Adding a
        ' column to the query shifts every later index.
        gridBaza1.Columns.Item(0).Width = 20
        gridBaza1.Columns.Item(0).HeaderText = "#"
        gridBaza1.Columns.Item(1).Width = 40
        gridBaza1.Columns.Item(1).HeaderText = "Од"
        gridBaza1.Columns.Item(1).DefaultCellStyle.Format = "HH:mm"
        gridBaza1.Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza1.Columns.Item(2).Width = 40
        gridBaza1.Columns.Item(2).HeaderText = "До"
        gridBaza1.Columns.Item(2).DefaultCellStyle.Format = "HH:mm"
        gridBaza1.Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza1.Columns.Item(3).Visible = False
        gridBaza1.Columns.Item(4).Visible = False
        gridBaza1.Columns.Item(5).Width = 120
        gridBaza1.Columns.Item(5).HeaderText = "Активност"
        gridBaza1.Columns.Item(5).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        gridBaza1.Columns.Item(6).Visible = False
        gridBaza1.Columns.Item(7).Visible = False
        gridBaza1.Columns.Item(8).Width = 120
        gridBaza1.Columns.Item(8).HeaderText = "Проект"
        gridBaza1.Columns.Item(8).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        gridBaza1.Columns.Item(9).Width = 600
        gridBaza1.Columns.Item(9).HeaderText = "Опис на активност"
        gridBaza1.Columns.Item(9).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        gridBaza1.Columns.Item(10).Width = 40
        gridBaza1.Columns.Item(10).HeaderText = "час"
        gridBaza1.Columns.Item(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza1.Columns.Item(11).Width = 40
        gridBaza1.Columns.Item(11).HeaderText = "мин"
        gridBaza1.Columns.Item(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

    End Sub

    ''' <summary>
    ''' Both radio handlers run on checking and on unchecking, and PopolniPodredi reads whichever
    ''' button is now checked. The new order takes effect at the next PopolniGrid.
    ''' </summary>
    Private Sub rbData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbData.CheckedChanged
        Call PopolniPodredi()
    End Sub

    Private Sub rbVraboten_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVraboten.CheckedChanged
        Call PopolniPodredi()
    End Sub
    ''' <summary>
    ''' The combo value 0 means every employee, expressed as the range 0 to 9999 so the same &gt;=
    ''' and &lt;= condition serves both cases. Any other value makes both bounds equal the chosen
    ''' key.
    ''' </summary>
    Private Sub PoponiPodatociKorisnik()

        If CInt(cmbVraboten.SelectedValue) = 0 Then
            OdbranKorisnikOd = 0
            OdbranKorisnikDo = 9999
        Else
            OdbranKorisnikOd = cmbVraboten.SelectedValue
            OdbranKorisnikDo = cmbVraboten.SelectedValue
        End If

    End Sub
    ''' <summary>
    ''' Same convention as PoponiPodatociKorisnik, applied to activities. PopolniPodatociProekti and
    ''' PopolniPodatociLokacija repeat it for projects and locations.
    ''' </summary>
    Private Sub PopolniPodatociAktivnosti()

        If CInt(cmbAktivnost.SelectedValue) = 0 Then
            OdbranaAktivnostOd = 0
            OdbranaAktivnostDo = 9999
        Else
            OdbranaAktivnostOd = cmbAktivnost.SelectedValue
            OdbranaAktivnostDo = cmbAktivnost.SelectedValue

        End If

    End Sub
    Private Sub PopolniPodatociProekti()

        If CInt(cmbProekt.SelectedValue) = 0 Then
            OdbranProektOd = 0
            OdbranProektDo = 9999
        Else
            OdbranProektOd = cmbProekt.SelectedValue
            OdbranProektDo = cmbProekt.SelectedValue

        End If

    End Sub
    Private Sub PopolniPodatociLokacija()

        If CInt(cmbLokacija.SelectedValue) = 0 Then
            OdbranaLokacijaOd = 0
            OdbranaLokacijaDo = 9999
        Else
            OdbranaLokacijaOd = cmbLokacija.SelectedValue
            OdbranaLokacijaDo = cmbLokacija.SelectedValue

        End If

    End Sub

    ''' <summary>
    ''' Index 0 covers all status codes 0 to 3. Indexes 1 to 4 pick code 0, 1, 2 or 3 alone, the
    ''' same codes PopolniGrid turns into status text. Any other index keeps the previous bounds.
    ''' </summary>
    Private Sub PopolniPodatociVerifikacija()

        If cmbVerifikacija.SelectedIndex = 0 Then
            OdbranaVerifikacijaOd = 0
            OdbranaVerifikacijaDo = 3
        ElseIf cmbVerifikacija.SelectedIndex = 1 Then
            OdbranaVerifikacijaOd = 0
            OdbranaVerifikacijaDo = 0
        ElseIf cmbVerifikacija.SelectedIndex = 2 Then
            OdbranaVerifikacijaOd = 1
            OdbranaVerifikacijaDo = 1
        ElseIf cmbVerifikacija.SelectedIndex = 3 Then
            OdbranaVerifikacijaOd = 2
            OdbranaVerifikacijaDo = 2
        ElseIf cmbVerifikacija.SelectedIndex = 4 Then
            OdbranaVerifikacijaOd = 3
            OdbranaVerifikacijaDo = 3

        End If

    End Sub

    ''' <summary>
    ''' If neither radio button is checked, SQLPodredi stays unchanged.
    ''' </summary>
    Private Sub PopolniPodredi()

        If rbData.Checked = True Then
            SQLPodredi = "vreData"
        ElseIf rbVraboten.Checked = True Then
            SQLPodredi = "vreDosie"

        End If

    End Sub
    ''' <summary>
    ''' Runs only from btnPrikazi_Click, so the grid, counts and weekly report all use the filters
    ''' as they were at the last click.
    ''' </summary>
    Private Sub PopolniSqlSelekcija()

        ' The bounds must be filled before the string is built, since it embeds them as quoted
        ' literals.
        Call PoponiPodatociKorisnik()
        Call PopolniPodatociAktivnosti()
        Call PopolniPodatociProekti()
        Call PopolniPodatociAktivnosti()
        Call PopolniPodatociLokacija()
        Call PopolniPodatociVerifikacija()

        SQLSelekcija = "vreDosie >= '" & OdbranKorisnikOd & "' AND vreDosie <='" & OdbranKorisnikDo & "' " & _
                       "AND vreAktivnost >= '" & OdbranaAktivnostOd & "' AND vreAktivnost <='" & OdbranaAktivnostDo & "' " & _
                       "AND vreProekt >= '" & OdbranProektOd & "' AND vreProekt <='" & OdbranProektDo & "'" & _
                       "AND vreLokacija >= '" & OdbranaLokacijaOd & "' AND vreLokacija <='" & OdbranaLokacijaDo & "' " & _
                       "AND vreOdobreno >= '" & OdbranaVerifikacijaOd & "' AND vreOdobreno <='" & OdbranaVerifikacijaDo & "' " & _
                       "AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"

        ' Every branch below rebuilds SQLSelekcija using these freshly read picker dates.
        DataOd = txtDataOd.Value
        DataDo = txtDataDo.Value

        ' The day view sets both bounds to Od, so the range covers that one date.
        If cmbPeriod.SelectedIndex = 1 Then

            DataOd = txtDataOd.Value
            DataDo = txtDataOd.Value
            SQLSelekcija = "vreDosie >= '" & OdbranKorisnikOd & "' AND vreDosie <='" & OdbranKorisnikDo & "' " & _
                           "AND vreAktivnost >= '" & OdbranaAktivnostOd & "' AND vreAktivnost <='" & OdbranaAktivnostDo & "' " & _
                           "AND vreProekt >= '" & OdbranProektOd & "' AND vreProekt <='" & OdbranProektDo & "'" & _
                           "AND vreLokacija >= '" & OdbranaLokacijaOd & "' AND vreLokacija <='" & OdbranaLokacijaDo & "' " & _
                           "AND vreOdobreno >= '" & OdbranaVerifikacijaOd & "' AND vreOdobreno <='" & OdbranaVerifikacijaDo & "' " & _
                           "AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"

        ElseIf cmbPeriod.SelectedIndex = 3 Then
            ' Month view compares the month and the year of DataOd.
            SQLSelekcija = "vreDosie >= '" & OdbranKorisnikOd & "' AND vreDosie <='" & OdbranKorisnikDo & "' " & _
                           "AND vreAktivnost >= '" & OdbranaAktivnostOd & "' AND vreAktivnost <='" & OdbranaAktivnostDo & "' " & _
                           "AND vreProekt >= '" & OdbranProektOd & "' AND vreProekt <='" & OdbranProektDo & "'" & _
                           "AND vreLokacija >= '" & OdbranaLokacijaOd & "' AND vreLokacija <='" & OdbranaLokacijaDo & "' " & _
                           "AND vreOdobreno >= '" & OdbranaVerifikacijaOd & "' AND vreOdobreno <='" & OdbranaVerifikacijaDo & "' " & _
                           "AND MONTH(vreData) = '" & Format(DataOd, "MM") & "' AND YEAR(vreData) = '" & Format(DataOd, "yyyy") & "'"

        Else
            ' Ranges 0, 2 and 4 use both pickers with inclusive bounds. In the week view, Do
            ' already equals Od + 6 through txtDataOd_ValueChanged.
            SQLSelekcija = "vreDosie >= '" & OdbranKorisnikOd & "' AND vreDosie <='" & OdbranKorisnikDo & "' " & _
                           "AND vreAktivnost >= '" & OdbranaAktivnostOd & "' AND vreAktivnost <='" & OdbranaAktivnostDo & "' " & _
                           "AND vreProekt >= '" & OdbranProektOd & "' AND vreProekt <='" & OdbranProektDo & "'" & _
                           "AND vreLokacija >= '" & OdbranaLokacijaOd & "' AND vreLokacija <='" & OdbranaLokacijaDo & "' " & _
                           "AND vreOdobreno >= '" & OdbranaVerifikacijaOd & "' AND vreOdobreno <='" & OdbranaVerifikacijaDo & "' " & _
                           "AND vreData >= '" & Format(DataOd, "yyyy/MM/dd") & "' AND vreData <='" & Format(DataDo, "yyyy/MM/dd") & "'"
        End If

    End Sub

    Private Sub DodadiPrivilegii()

    End Sub


    ''' <summary>
    ''' Filters must be rebuilt before the grid, which reads SQLSelekcija and SQLPodredi.
    ''' </summary>
    Private Sub btnPrikazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrikazi.Click
        Call PopolniSqlSelekcija()
        Call PopolniGrid()
    End Sub

    Private Sub btnIzlezi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlezi.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Empties dPrintSQL entirely, so each weekly report holds only the rows that SpremiNedelen
    ''' inserts afterwards.
    ''' </summary>
    Private Sub BrisiPrintSql()
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand
        Dim sSQL As String = "DELETE FROM dPrintSQL"
        skonekcija.ConnectionString = Konekcija
        scmd.CommandText = sSQL
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd.ExecuteNonQuery()
        skonekcija.Close()
    End Sub

    ''' <summary>
    ''' Only the day view (index 1) and the week view (index 2) produce a report; other period kinds
    ''' do nothing on this button.
    ''' </summary>
    Private Sub btnPregledEdinecen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPregledEdinecen.Click
        If cmbPeriod.SelectedIndex = 1 Then
            Call SpremiDneven()
            Call Pecati()
        ElseIf cmbPeriod.SelectedIndex = 2 Then
            Call SpremiNedelen()
            Call Pecati()
        End If
    End Sub
    ''' <summary>
    ''' Builds the day report for the gridBaza row last selected, through OdGridData and
    ''' OdGridDosie, so a row must have been selected first. It fills a DataSet table named
    ''' drabVreme, loads the report from PatekaPrint and shows it in frmPreglediCr. Pecati then
    ''' repeats the fill and the load with the same Report, Tabela and PrintSQL.
    ''' </summary>
    Private Sub SpremiDneven()
        Report = "crPregledDneven.rpt"
        Tabela = "drabVreme"
        PrintSQL = "SELECT vreKluc, vreData, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, " & _
        "vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin, korKluc, vreDosie, korIme, " & _
        "korPrezime, vreLokacija, lokKluc, lokIme, vreOdobreno " & _
        "FROM  dRabVreme, dAktivnosti, dProekti, dKorisnici, dLokacii WHERE vreData = '" & Format(OdGridData, "yyyy/MM/dd") & "' AND vreDosie = '" & OdGridDosie & "' AND  vreProekt = proKluc" & _
        " AND vreAktivnost = aktKluc AND vreDosie = korKluc AND vreLokacija = lokKluc ORDER by vreDataOd"
        Dim printCon As New SqlClient.SqlDataAdapter
        Dim MyCon As New SqlClient.SqlConnection
        Dim ds As New DataSet
        MyCon.ConnectionString = Konekcija
        printCon.SelectCommand = New SqlClient.SqlCommand(PrintSQL, MyCon)
        printCon.Fill(ds, Tabela)

        Dim RptClass As String = (PatekaPrint & "\" & Report)
        ' A missing report file throws before anything is shown.
        If Not System.IO.File.Exists(RptClass) Then
            Throw New System.Exception("Unable to locate report file:" & vbCrLf & RptClass)
        End If
        Dim Rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Rpt.Load(RptClass)
        ' The first data source connection in the report file is pointed at Server1 and Baza
        ' before the DataSet is attached.
        Rpt.DataSourceConnections.Item(0).SetConnection(Server1, Baza, UserBaza, PassBaza)
        Rpt.VerifyDatabase()
        Rpt.SetDataSource(ds)
        frmPreglediCr.Text = "Прегледи"
        frmPreglediCr.StartPosition = FormStartPosition.CenterScreen
        frmPreglediCr.CrystalReportViewer1.ShowRefreshButton = False
        frmPreglediCr.CrystalReportViewer1.ShowCloseButton = False
        frmPreglediCr.CrystalReportViewer1.ShowGroupTreeButton = False
        frmPreglediCr.CrystalReportViewer1.ReportSource = Rpt
        frmPreglediCr.MdiParent = frmGlavna
        frmPreglediCr.Show()
    End Sub
    ''' <summary>
    ''' Stages the weekly report. It clears dPrintSQL, reads every filtered entry with user,
    ''' activity, project and location names, and inserts one dPrintSQL row per entry with a running
    ''' number, that person's day total and the picker dates. It also sets Report, Tabela and
    ''' PrintSQL for Pecati.
    ''' </summary>
    Private Sub SpremiNedelen()
        Call BrisiPrintSql()
        Dim RedenBroj As Integer = 1
        Dim skonekcija As New SqlConnection
        Dim scmd As New SqlCommand
        Dim Komanda As String
        Dim DataRdr As SqlDataReader
        Dim sqlSonda As String = ""

        skonekcija.ConnectionString = Konekcija
        ' The privilege condition is appended here directly, not through SQLPrivilegii, using the
        ' same level rule as PopolniGrid.
        If KorisnikPrivilegii = 2 Then
            sqlSonda = "SELECT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime, " & _
                       "vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, " & _
                       "proSifra, vreOpis, vreCas, vreMin, vreLokacija, lokKluc, lokIme " & _
             "FROM dRabVreme, dKorisnici, dAktivnosti, dProekti, dLokacii WHERE vreDosie = korKluc" & _
            " AND proKluc = vreProekt AND vreAktivnost = aktKluc AND vreLokacija = lokKluc AND " & SQLSelekcija & " AND (" & PrivilegiiDelEdinicaCelTekst & _
             ") ORDER by vreDataOd"
        ElseIf KorisnikPrivilegii = 3 Then
            sqlSonda = "SELECT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime, " & _
                       "vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, " & _
                       "proSifra, vreOpis, vreCas, vreMin, vreLokacija, lokKluc, lokIme " & _
             "FROM dRabVreme, dKorisnici, dAktivnosti, dProekti, dLokacii WHERE vreDosie = korKluc" & _
            " AND proKluc = vreProekt AND vreAktivnost = aktKluc AND vreLokacija = lokKluc AND " & SQLSelekcija & " AND (" & PrivilegiiLokaciiCelTekst & _
             ") ORDER by vreDataOd"
        Else
            sqlSonda = "SELECT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime, " & _
                       "vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, " & _
                       "proSifra, vreOpis, vreCas, vreMin, vreLokacija, lokKluc, lokIme " & _
             "FROM dRabVreme, dKorisnici, dAktivnosti, dProekti, dLokacii WHERE vreDosie = korKluc" & _
             " AND proKluc = vreProekt AND vreAktivnost = aktKluc AND vreLokacija = lokKluc" & _
             " AND " & SQLSelekcija & " ORDER by vreDataOd"
        End If

        scmd.CommandText = sqlSonda
        scmd.Connection = skonekcija
        skonekcija.Open()
        scmd = New SqlCommand(sqlSonda, skonekcija)
        DataRdr = scmd.ExecuteReader()
        If DataRdr.HasRows Then
            Do While (DataRdr.Read())
                ' Reader indexes follow the SELECT list: 7 aktIme, 10 proSifra, 11 vreOpis, 12
                ' vreCas, 13 vreMin, 16 lokIme. OpisZapis therefore carries proSifra and
                ' VremeOdString carries vreOpis, and they go to @Opis and @OpisAktivnost.
                Den = DataRdr.GetValue(0)
                ZaDosie = DataRdr.GetValue(1)
                DosieImePrezime = DataRdr.GetValue(2).ToString
                Dim VremeOd As Date = DataRdr.GetValue(3).ToString
                Dim VremeDo As Date = DataRdr.GetValue(4).ToString
                Dim AktivnostImeZapis As String = DataRdr.GetValue(7).ToString
                Dim OpisZapis As String = DataRdr.GetValue(10).ToString
                Dim VremeOdString As String = DataRdr.GetValue(11).ToString
                Dim Casovi As Decimal = DataRdr.GetValue(12).ToString
                Dim Minuti1 As Decimal = DataRdr.GetValue(13).ToString
                Dim LokIme1 As String = DataRdr.GetValue(16).ToString

                ' Computes the day total and count for this row's Den and ZaDosie; only VkVreme
                ' reaches the insert.
                Call PrikaziVkVreme()
                Call KolkuAktivnosti()

                Dim DataOd1 As Date = txtDataOd.Value
                Dim DataDo1 As Date = txtDataDo.Value

                ' A second connection is needed, since skonekcija is held by the open reader.
                Dim skonekcija1 As New SqlConnection
                Dim scmd1 As New SqlCommand
                skonekcija1.ConnectionString = Konekcija
                Komanda = "INSERT INTO dPrintSQL(printKluc, printTxt1, printTxt2, " & _
                "PrintData1, PrintData2, PrintData3, PrintData4, PrintData5, PrintDec1, PrintDec2, " & _
                "PrintText1, PrintText2, PrintText3, PrintText4, printTxt5) " & _
                "values (@RedenBroj, @ZaDosie, @ImePrezime, @Den, @VremeOd, @VremeDo, @DataOd, @DataDo, " & _
                "@Casovi, @Minuti, @Lokacija, @Aktivnost, @Opis, @OpisAktivnost, @VkVreme)"
                Tabela = "dPrintSQL"
                PrintSQL = "SELECT printKluc, printTxt1, printTxt2, " & _
                "PrintData1, PrintData2, PrintData3, PrintData4, PrintData5, PrintDec1, PrintDec2, " & _
                "PrintText1, PrintText2, PrintText3, PrintText4, printTxt5 FROM dPrintSQL"
                Report = "crPregledNedelen.rpt"
                scmd1.CommandText = Komanda
                scmd1.Connection = skonekcija1
                skonekcija1.Open()
                scmd1 = New SqlCommand(Komanda, skonekcija1)
                ' Values go in as parameters. Dates are passed as formatted text, and the decimals
                ' through Str, which puts a leading space before a non-negative number.
                scmd1.Parameters.AddWithValue("@RedenBroj", CStr(RedenBroj))
                scmd1.Parameters.AddWithValue("@ZaDosie", CStr(ZaDosie))
                scmd1.Parameters.AddWithValue("@ImePrezime", DosieImePrezime)
                scmd1.Parameters.AddWithValue("@Den", Format(Den, "yyyy/MM/dd"))
                scmd1.Parameters.AddWithValue("@VremeOd", Format(VremeOd, "yyyy/MM/dd HH:mm:ss"))
                scmd1.Parameters.AddWithValue("@VremeDo", Format(VremeDo, "yyyy/MM/dd HH:mm:ss"))
                scmd1.Parameters.AddWithValue("@DataOd", Format(DataOd1, "yyyy/MM/dd"))
                scmd1.Parameters.AddWithValue("@DataDo", Format(DataDo1, "MM/dd/yyyy"))
                scmd1.Parameters.AddWithValue("@Casovi", Str(Casovi))
                scmd1.Parameters.AddWithValue("@Minuti", Str(Minuti1))
                scmd1.Parameters.AddWithValue("@Lokacija", LokIme1)
                scmd1.Parameters.AddWithValue("@Aktivnost", AktivnostImeZapis)
                scmd1.Parameters.AddWithValue("@Opis", OpisZapis)
                scmd1.Parameters.AddWithValue("@OpisAktivnost", VremeOdString)
                scmd1.Parameters.AddWithValue("@VkVreme", VkVreme)
                scmd1.ExecuteNonQuery()
                skonekcija1.Close()

                RedenBroj = RedenBroj + 1

            Loop
        End If

        skonekcija.Close()
    End Sub
    ''' <summary>
    ''' Fills a DataSet table named Tabela from PrintSQL, loads Report from PatekaPrint and shows it
    ''' in frmPreglediCr inside frmGlavna. It runs after SpremiDneven or SpremiNedelen, whose fields
    ''' it uses.
    ''' </summary>
    Private Sub Pecati()
        Dim printCon As New SqlClient.SqlDataAdapter
        Dim MyCon As New SqlClient.SqlConnection
        Dim ds As New DataSet
        MyCon.ConnectionString = Konekcija
        printCon.SelectCommand = New SqlClient.SqlCommand(PrintSQL, MyCon)
        printCon.Fill(ds, Tabela)

        Dim RptClass As String = (PatekaPrint & "\" & Report)
        If Not System.IO.File.Exists(RptClass) Then
            Throw New System.Exception("Unable to locate report file:" & vbCrLf & RptClass)
        End If
        Dim Rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Rpt.Load(RptClass)
        Rpt.DataSourceConnections.Item(0).SetConnection(Server1, Baza, UserBaza, PassBaza)
        Rpt.VerifyDatabase()
        Rpt.SetDataSource(ds)
        frmPreglediCr.Text = "Прегледи"
        frmPreglediCr.StartPosition = FormStartPosition.CenterScreen
        frmPreglediCr.CrystalReportViewer1.ShowRefreshButton = False
        frmPreglediCr.CrystalReportViewer1.ShowCloseButton = False
        frmPreglediCr.CrystalReportViewer1.ShowGroupTreeButton = False
        frmPreglediCr.CrystalReportViewer1.ReportSource = Rpt
        frmPreglediCr.MdiParent = frmGlavna
        frmPreglediCr.Show()
    End Sub

    ''' <summary>
    ''' ComboBoxPrenos is set on any key, so the lookup form knows the target combo. Only F2 opens
    ''' frmPrikazSifrarnik, closed first so it is shown anew, with Prebaraj 1 for employees, 2 for
    ''' projects and 3 for activities.
    ''' </summary>
    Private Sub cmbVraboten_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbVraboten.KeyDown
        ComboBoxPrenos = cmbVraboten
        If e.KeyCode = Keys.F2 Then
            frmPrikazSifrarnik.Close()
            frmPrikazSifrarnik.MdiParent = frmGlavna
            frmPrikazSifrarnik.Show()
            PopolniGridVraboteni()
            Prebaraj = 1
        End If
    End Sub

    Private Sub cmbProekt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbProekt.KeyDown
        ComboBoxPrenos = cmbProekt
        If e.KeyCode = Keys.F2 Then
            frmPrikazSifrarnik.Close()
            frmPrikazSifrarnik.MdiParent = frmGlavna
            frmPrikazSifrarnik.Show()
            PopolniGridProekti()
            Prebaraj = 2
        End If
    End Sub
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
    ''' The buttons open the same lookup as F2 on the matching combo, with the same ComboBoxPrenos
    ''' target and Prebaraj codes.
    ''' </summary>
    Private Sub btnVraboten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVraboten.Click
        ComboBoxPrenos = cmbVraboten
        frmPrikazSifrarnik.Close()
        frmPrikazSifrarnik.MdiParent = frmGlavna
        frmPrikazSifrarnik.Show()
        PopolniGridVraboteni()
        Prebaraj = 1
    End Sub
    Private Sub btnProekt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProekt.Click
        ComboBoxPrenos = cmbProekt
        frmPrikazSifrarnik.Close()
        frmPrikazSifrarnik.MdiParent = frmGlavna
        frmPrikazSifrarnik.Show()
        PopolniGridProekti()
        Prebaraj = 2
    End Sub
    Private Sub btnAktivnost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAktivnost.Click
        ComboBoxPrenos = cmbAktivnost
        frmPrikazSifrarnik.Close()
        frmPrikazSifrarnik.MdiParent = frmGlavna
        frmPrikazSifrarnik.Show()
        PopolniGridAktivnosti()
        Prebaraj = 3
    End Sub
End Class
