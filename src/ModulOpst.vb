' Holds the state a whole Windows Forms program shares: the signed-in user's identity and
' privilege level, the connection string, and one connection, adapter, SQL text and DataSet for
' each lookup list. Each loader procedure sets its connection string, builds its SQL, creates a
' new DataSet and fills it, and the forms then bind to that DataSet. The user fields must be set
' before any loader runs, because the queries read KorisnikID and KorisnikPrivilegii. The lookup
' form works in three steps: OtvoriSifrarnik records the target list and the list kind and fills
' the grid, PrebarajSifrarnik refilters the grid from BarajPo and the typed text, and VratiGo
' reads the first cell of the chosen row.
Imports System.Net
Imports System.IO
Module ModulOpst

#Region "Deklaracii"

#Region "Verzija Publish.xml File"
    ''' <summary>
    ''' Resolved once, when the module is first used. ZapisiLogTXT writes the entry at index 2, so
    ''' which address is logged depends on the order the resolver returns.
    ''' </summary>
    Public IPAdresa() As System.Net.IPAddress = Dns.GetHostAddresses(Dns.GetHostName())
#End Region

#Region "Promenlivi za koristenje niz cela aplikacija"
#Region "Korisnici"
    ''' <summary>
    ''' KorisnikID is the dosie key that limits the own-row queries and is matched against the
    ''' privilege tables. KorisnikPrivilegii sets how far the name lists reach: low levels see only
    ''' the user's own row, and level 4 sees every active user.
    ''' </summary>
    Public KorisnikID As Integer
    Public KorisnikUser As String
    Public KorisnikIme As String
    Public KorisnikPrezime As String
    Public KorisnikEmail As String
    Public KorisnikStatus As Integer
    Public KorisnikPrivilegii As Integer
    Public KorisnikSektor As Integer
    Public KorisnikVoPrivilegii As Integer
#End Region
    Public vrateno As Integer = 0
    ''' <summary>
    ''' OtvoriSifrarnik sets this to the list the lookup was last opened for.
    ''' </summary>
    Public ComboBoxPrenos As New ComboBox
    ''' <summary>
    ''' Holds the kind of list in the open lookup: 1 for employees, 2 for projects, 3 for
    ''' activities. OtvoriSifrarnik sets it and PrebarajSifrarnik reads it. While it is 0 a search
    ''' does nothing.
    ''' </summary>
    Public Prebaraj As Integer = 0
    ''' <summary>
    ''' A value of 0 or 1 picks which columns a search matches. Any other value leaves KojClen and
    ''' KojClen2 as the previous search set them.
    ''' </summary>
    Public BarajPo As Integer = 0
    ''' <summary>
    ''' These are column names spliced into the search SQL. They are only ever assigned fixed
    ''' literals in the search procedures.
    ''' </summary>
    Public KojClen As String
    Public KojClen2 As String
#Region "Firma"
    Public FirmaID As Integer
    Public FirmaIme As String
#End Region
#Region "Promenlivi za formata frmEdinecen"
    Public EdinecenDataMesec As Integer
    Public EdinecenDataGodina As Integer
    Public EdinecenDosie As Integer
    Public EdinecenIme As String
    Public EdinecenBrDenovi As Integer
    Public EdinecenBrCasovi As Integer

#End Region
#End Region

#Region "Promenlivi od razlicen karakter"
    Public DenesnaData As DateTime
    Public PatekaPrint As String = "C:\Pelvovex\AlteVioAdm"
#End Region

#Region "Konekcija do Baza"
    Public Server1 As String = "sqlserver.example\erpdb,49178"
    Public Baza As String = "RabotnoVremePrirezo"
    ' The database account, from the program's settings (App.config).
    Public UserBaza As String = My.Settings.UserBaza
    Public PassBaza As String = My.Settings.PassBaza
    ''' <summary>
    ''' Module fields initialise in declaration order, so Server1, Baza, UserBaza and PassBaza must
    ''' stay above this line. Konekcija is built once, and changing them later does not alter it.
    ''' </summary>
    Public Konekcija As String = "Data Source=" & Server1 & ";Initial Catalog='" & Baza & "';User ID=" & UserBaza & "; Password=" & PassBaza
#End Region

#Region "Macedonian"
    Public MacedonianInput As Windows.Forms.InputLanguage
    Public EnglishInput As Windows.Forms.InputLanguage
#End Region

#Region "Promenlivi za sostanok Comboboxi i Datagridi"
#Region "ImePrezime"
    ''' <summary>
    ''' Each list has its own connection. Its connection string is copied from Konekcija on every
    ''' load, and Fill opens and closes it when it is closed.
    ''' </summary>
    Public conImePrezime As New SqlClient.SqlConnection
    Public dsImePrezime As DataSet
    Public daImePrezime As SqlClient.SqlDataAdapter
    Public sqlImePrezime As String
#End Region
#Region "ImePrezimePregled"
    Public conImePrezimePregled As New SqlClient.SqlConnection
    Public dsImePrezimePregled As DataSet
    Public daImePrezimePregled As SqlClient.SqlDataAdapter
    Public sqlImePrezimePregled As String
#End Region
#Region "Privilegiink Del.Edinic i Lokacii"
    ''' <summary>
    ''' The privilege checks write these as SQL OR conditions, or as "1 = 0" when the user has no
    ''' rows. ImePrezimePregled places them inside its WHERE clause.
    ''' </summary>
    Public PrivilegiiDelEdinicaCelTekst As String
    Public PrivilegiiLokaciiCelTekst As String
#End Region
#Region "VidoviFirma"
    Public conFirma As New SqlClient.SqlConnection
    Public dsFirma As DataSet
    Public daFirma As SqlClient.SqlDataAdapter
    Public sqlFirma As String
#End Region
#Region "VidoviLokacii"
    Public conLokacii As New SqlClient.SqlConnection
    Public dsLokacii As DataSet
    Public daLokacii As SqlClient.SqlDataAdapter
    Public sqlLokacii As String
#End Region
#Region "VidoviProekti"
    Public conProekti As New SqlClient.SqlConnection
    Public dsProekti As DataSet
    Public daProekti As SqlClient.SqlDataAdapter
    Public sqlProekti As String
#End Region
#Region "Vidovi Aktivnosti"
    Public conAktivnosti As New SqlClient.SqlConnection
    Public dsAktivnosti As DataSet
    Public daAktivnosti As SqlClient.SqlDataAdapter
    Public sqlAktivnosti As String
#End Region
#Region "Vidovi Delovni Edinici"
    Public conDelEdinici As New SqlClient.SqlConnection
    Public dsDelEdinici As DataSet
    Public daDelEdinici As SqlClient.SqlDataAdapter
    Public sqlDelEdinici As String
#End Region
#End Region

#End Region

#Region "Macedonian"
    ''' <summary>
    ''' Both variables start as the current layout, so each keeps it when no installed layout name
    ''' matches. A later match replaces an earlier one, so the last matching layout wins.
    ''' </summary>
    Public Sub Jazici()
        Dim x As Integer
        ' Get the current language from the input manager.
        MacedonianInput = InputLanguage.CurrentInputLanguage

        EnglishInput = InputLanguage.CurrentInputLanguage
        ' Loop through all installed languages.
        For x = 0 To InputLanguage.InstalledInputLanguages.Count - 1
            ' Search for the desired language.
            If InputLanguage.InstalledInputLanguages(x).LayoutName.Contains("Macedonian") Then
                ' When the language is found, save it in the
                ' MacedonianInput variable.
                MacedonianInput = InputLanguage.InstalledInputLanguages(x)
            ElseIf InputLanguage.InstalledInputLanguages(x).LayoutName.Contains("English") Then
                ' When the language is found, save it in the
                ' EnglishInput variable.
                EnglishInput = InputLanguage.InstalledInputLanguages(x)
            End If
        Next

    End Sub
#End Region

#Region "Log - AlteVio"
    ''' <summary>
    ''' Appends one tab-separated line to the monthly log file: host name, address, first name, last
    ''' name and the time. It also saves a short summary of the entry in the user settings.
    ''' </summary>
    Public Sub ZapisiLogTXT()
        Dim logWriter As StreamWriter
        Try
            ' The file name joins the year and the month number without padding, so month 3 gives
            ' "_3" and each month gets its own file. AppendText creates the file when it is
            ' missing.
            logWriter = File.AppendText("C:\Pelvovex\AlteVio\log_" & Now.Year & "_" & Now.Month & ".log")
            logWriter.WriteLine(Dns.GetHostName() & vbTab & IPAdresa(2).ToString & vbTab & KorisnikIme & vbTab & KorisnikPrezime & vbTab & Now)
            logWriter.Close()
        Catch ex As Exception
            ' When the first write throws, for example because IPAdresa has fewer than three
            ' entries, the line is written again with "bez adresa" in place of the address. An
            ' exception at this point is not caught and leaves the procedure.
            If logWriter IsNot Nothing Then logWriter.Close()
            logWriter = File.AppendText("C:\Pelvovex\AlteVio\log_" & Now.Year & "_" & Now.Month & ".log")
            logWriter.WriteLine(Dns.GetHostName() & vbTab & "bez adresa" & vbTab & KorisnikIme & vbTab & KorisnikPrezime & vbTab & Now)
            logWriter.Close()
        End Try
        ' The If guard picks the placeholder when the address list is short, so this summary does
        ' not depend on the Try above.
        My.Settings.PosledenLog = "Последен лог: " & Dns.GetHostName() & " " & If(IPAdresa.Length > 2, IPAdresa(2).ToString, "bez adresa") & " " & KorisnikIme & " " & KorisnikPrezime & " " & Now
        My.Settings.Save()
    End Sub
#End Region

#Region "Procedura za izvrsuva SQL naredba koja se vo promenliva po imePrezime"
    ''' <summary>
    ''' A privilege level below 4 lists only the user's own row, and level 4 lists every active user
    ''' with a key above 0. A value above 4 matches neither branch, so the adapter runs whatever SQL
    ''' sqlImePrezime held from the previous call.
    ''' </summary>
    Public Sub ImePrezime()
        conImePrezime.ConnectionString = Konekcija

        If KorisnikPrivilegii < 4 Then
            sqlImePrezime = "SELECT korKluc, korIme + ' ' + korPrezime AS ImePrezime FROM dKorisnici WHERE korStatus = 1 AND korKluc = " & KorisnikID
        ElseIf KorisnikPrivilegii = 4 Then
            sqlImePrezime = "SELECT korKluc, korIme + ' ' + korPrezime AS ImePrezime FROM dKorisnici WHERE korStatus = 1 AND korKluc > 0"
        End If

        daImePrezime = New SqlClient.SqlDataAdapter(sqlImePrezime, conImePrezime)
        ' A new DataSet is created on every call. Controls still bound to the old one keep showing
        ' the old rows until they are rebound.
        dsImePrezime = New DataSet
        daImePrezime.Fill(dsImePrezime, "dVraboteni")

    End Sub
#End Region

#Region "Procedura za izvrsuva SQL naredba koja se vo promenliva po imePrezime Pregled korisnici"
    ''' <summary>
    ''' Sets the reach of the review list by privilege level. Below 2 it lists the user's own row.
    ''' Level 2 lists the permitted business units and level 3 the permitted locations. Level 4
    ''' lists everyone active with a key of 0 or more, one key lower than the limit in ImePrezime.
    ''' </summary>
    Public Sub ImePrezimePregled()
        conImePrezimePregled.ConnectionString = Konekcija

        If KorisnikPrivilegii < 2 Then
            sqlImePrezimePregled = "SELECT korKluc, korIme + ' ' + korPrezime AS ImePrezime FROM dKorisnici WHERE korStatus = 1 AND korKluc = " & KorisnikID
        ElseIf KorisnikPrivilegii = 2 Then
            ' This call must come before the SQL is built, because it writes the condition string
            ' the SQL uses. With units 3 and 5 the WHERE clause ends "(korSektor = 99 OR
            ' korDelEdinica = 5 OR korDelEdinica = 3 )". Users with korSektor 99 are included at
            ' levels 2 and 3 whatever their unit.
            Call ProveriPrivilegiiDelEdinica()

            sqlImePrezimePregled = "SELECT korKluc, korIme + ' ' + korPrezime AS ImePrezime FROM dKorisnici WHERE korStatus = 1 AND korKluc >= 0 AND (korSektor = 99 OR " & PrivilegiiDelEdinicaCelTekst & " )"
        ElseIf KorisnikPrivilegii = 3 Then
            ' The location condition tests korSektor, the same column as the fixed 99 term.
            Call ProveriPrivilegiiLokacija()
            sqlImePrezimePregled = "SELECT korKluc, korIme + ' ' + korPrezime AS ImePrezime FROM dKorisnici WHERE korStatus = 1 AND korKluc >= 0 AND (korSektor = 99 OR " & PrivilegiiLokaciiCelTekst & " )"
        ElseIf KorisnikPrivilegii = 4 Then
            sqlImePrezimePregled = "SELECT korKluc, korIme + ' ' + korPrezime AS ImePrezime FROM dKorisnici WHERE korStatus = 1 AND korKluc >= 0"
        End If

        daImePrezimePregled = New SqlClient.SqlDataAdapter(sqlImePrezimePregled, conImePrezimePregled)
        dsImePrezimePregled = New DataSet
        daImePrezimePregled.Fill(dsImePrezimePregled, "dVraboteni")

    End Sub
#End Region

#Region "Procedura koja gi proverva dali korisnikot ima dozvola za nekoja del edinica"
    ''' <summary>
    ''' Turns the user's rows in dPrivDelEdinici into an OR condition on korDelEdinica, stored in
    ''' PrivilegiiDelEdinicaCelTekst for ImePrezimePregled.
    ''' </summary>
    Public Sub ProveriPrivilegiiDelEdinica()
        Dim retScalar As Integer
        Dim retScalarText As String = ""
        Dim conPrivilegiiDelEdinica As New SqlClient.SqlConnection
        Dim cmPrivilegiiDelEdinica As New SqlClient.SqlCommand

        conPrivilegiiDelEdinica.ConnectionString = Konekcija

        Dim datareadertekst = "SELECT preLokacija FROM dPrivDelEdinici where preDosie = @dosie"
        cmPrivilegiiDelEdinica.CommandText = datareadertekst
        cmPrivilegiiDelEdinica.Connection = conPrivilegiiDelEdinica
        Dim dr As SqlClient.SqlDataReader

        conPrivilegiiDelEdinica.Open()
        ' The command set up above is replaced here by a new command on the same open connection.
        ' The new one carries the @dosie parameter, and it is the one that runs.
        cmPrivilegiiDelEdinica = New SqlClient.SqlCommand(datareadertekst, conPrivilegiiDelEdinica)
        cmPrivilegiiDelEdinica.Parameters.AddWithValue("@dosie", KorisnikID)
        dr = cmPrivilegiiDelEdinica.ExecuteReader()
        If dr.HasRows = True Then
            While dr.Read()
                Try
                    ' A value that fails conversion leaves retScalar at the previous row's value,
                    ' or at 0 on the first row, and that number is still added to the condition.
                    retScalar = dr.GetValue(0)
                Catch ex As Exception
                End Try
                retScalarText = "korDelEdinica = " & retScalar & " OR " & retScalarText

            End While

            ' The loop prepends each term followed by " OR ", so the text always ends in that
            ' 4-character separator, which Left cuts off. For rows 3 then 5 it builds
            ' "korDelEdinica = 5 OR korDelEdinica = 3 OR " and keeps "korDelEdinica = 5 OR
            ' korDelEdinica = 3". With no rows the condition matches no unit.
            PrivilegiiDelEdinicaCelTekst = Microsoft.VisualBasic.Left(retScalarText, Len(retScalarText) - 4)
        Else
            PrivilegiiDelEdinicaCelTekst = "1 = 0"
        End If
        ' Closing the connection also ends the reader that is still open on it.
        conPrivilegiiDelEdinica.Close()
    End Sub
#End Region

#Region "Procedura koja gi proverva dali korisnikot ima dozvola za nekoja lokacija"
    ''' <summary>
    ''' Works like ProveriPrivilegiiDelEdinica, but reads prlLokacija from dPrivLokacii and builds
    ''' korSektor terms into PrivilegiiLokaciiCelTekst.
    ''' </summary>
    Public Sub ProveriPrivilegiiLokacija()
        Dim retScalar As Integer
        Dim retScalarText As String = ""

        Dim conPrivilegiiLokacija As New SqlClient.SqlConnection
        Dim cmPrivilegiiLokacija As New SqlClient.SqlCommand

        conPrivilegiiLokacija.ConnectionString = Konekcija

        Dim datareadertekst = "SELECT prlLokacija FROM dPrivLokacii where prlDosie = @dosie"
        cmPrivilegiiLokacija.CommandText = datareadertekst
        cmPrivilegiiLokacija.Connection = conPrivilegiiLokacija
        Dim dr As SqlClient.SqlDataReader

        conPrivilegiiLokacija.Open()
        cmPrivilegiiLokacija = New SqlClient.SqlCommand(datareadertekst, conPrivilegiiLokacija)
        cmPrivilegiiLokacija.Parameters.AddWithValue("@dosie", KorisnikID)
        dr = cmPrivilegiiLokacija.ExecuteReader()
        If dr.HasRows = True Then

            While dr.Read()
                Try
                    retScalar = dr.GetValue(0)
                Catch ex As Exception
                End Try
                ' Each new term goes in front, so rows 2 then 7 give "korSektor = 7 OR korSektor =
                ' 2" once the trailing separator is cut off.
                retScalarText = "korSektor = " & retScalar & " OR " & retScalarText

            End While


            ' Same trimming as for business units: the trailing " OR " (4 characters) is removed,
            ' and with no rows the condition matches no location.
            PrivilegiiLokaciiCelTekst = Microsoft.VisualBasic.Left(retScalarText, Len(retScalarText) - 4)
        Else
            PrivilegiiLokaciiCelTekst = "1 = 0"
        End If
        conPrivilegiiLokacija.Close()
    End Sub
#End Region

#Region "Procedura za izvrsuva SQL naredba koja se vo promenliva po imePrezime"
    ''' <summary>
    ''' Loads every company, with no status filter, into table "dFirmi" of dsFirma.
    ''' </summary>
    Public Sub izborFirmi()
        conFirma.ConnectionString = Konekcija

        sqlFirma = "SELECT firKluc, firIme FROM dFirmi"

        daFirma = New SqlClient.SqlDataAdapter(sqlFirma, conFirma)
        dsFirma = New DataSet
        daFirma.Fill(dsFirma, "dFirmi")

    End Sub
#End Region

#Region "Procedura za izvrsuva SQL naredba koja se vo promenliva po VidoviLokacii"
    ''' <summary>
    ''' Only locations with status 1 are loaded.
    ''' </summary>
    Public Sub VidoviLokacii()
        conLokacii.ConnectionString = Konekcija

        sqlLokacii = "SELECT lokKluc, lokIme FROM dLokacii WHERE lokStatus = 1"

        daLokacii = New SqlClient.SqlDataAdapter(sqlLokacii, conLokacii)
        dsLokacii = New DataSet
        daLokacii.Fill(dsLokacii, "dLokacii")

    End Sub
#End Region

#Region "Procedura za izvrsuva SQL naredba koja se vo promenliva po VidoviProekti"
    ''' <summary>
    ''' The Proekt column joins code and name with a space, so code "P1" and name "Hall" display as
    ''' "P1 Hall".
    ''' </summary>
    Public Sub VidoviProekti()
        conProekti.ConnectionString = Konekcija

        sqlProekti = "SELECT proKluc, proSifra + ' ' + proIme AS Proekt  FROM dProekti WHERE proStatus = 1"

        daProekti = New SqlClient.SqlDataAdapter(sqlProekti, conProekti)
        dsProekti = New DataSet
        daProekti.Fill(dsProekti, "dProekti")

    End Sub
#End Region

#Region "Procedura za izvrsuva SQL naredba koja se vo promenliva po VidoviAktivnosti"
    Public Sub VidoviAktivnosti()
        conAktivnosti.ConnectionString = Konekcija

        sqlAktivnosti = "SELECT aktKluc, aktIme FROM dAktivnosti WHERE aktStatus = 1"

        daAktivnosti = New SqlClient.SqlDataAdapter(sqlAktivnosti, conAktivnosti)
        dsAktivnosti = New DataSet
        daAktivnosti.Fill(dsAktivnosti, "dAktivnosti")

    End Sub
#End Region

#Region "Procedura za izvrsuva SQL naredba koja se vo promenliva po VodviDelovniEdinici"
    ''' <summary>
    ''' Loads every business unit, with no status filter.
    ''' </summary>
    Public Sub VidoviDelEdinici()
        conDelEdinici.ConnectionString = Konekcija

        sqlDelEdinici = "SELECT ediKluc, ediOpis FROM dDelEdinica "

        daDelEdinici = New SqlClient.SqlDataAdapter(sqlDelEdinici, conDelEdinici)
        dsDelEdinici = New DataSet
        daDelEdinici.Fill(dsDelEdinici, "dDelEdinica")

    End Sub
#End Region

#Region "Barani Sifrarnik Vo Lista"
    ''' <summary>
    ''' Sends a search to the search procedure for the list kind the lookup was opened with. For any
    ''' value other than 1, 2 or 3 it does nothing.
    ''' </summary>
    Public Sub PrebarajSifrarnik()
        If Prebaraj = 1 Then
            barajGridVraboteni()
        ElseIf Prebaraj = 2 Then
            barajGridProekti()
        ElseIf Prebaraj = 3 Then
            barajGridAktivnost()
        End If
    End Sub
    ' Opens the lookup for a list, filled with employees (1), projects (2) or activities (3), as the
    ' "..." buttons and F2 of the entry and review forms open it.
    Public Sub OtvoriSifrarnik(ByVal lista As ComboBox, ByVal koj As Integer)
        ComboBoxPrenos = lista
        ' Closing first means a lookup that is already open is closed before the new one is shown
        ' and filled.
        frmPrikazSifrarnik.Close()
        frmPrikazSifrarnik.MdiParent = frmGlavna
        frmPrikazSifrarnik.Show()
        ' The grid is filled after Show. Any koj other than 1 or 2 shows activities, but Prebaraj
        ' still takes koj, so with koj = 5 activities appear and searching then does nothing.
        If koj = 1 Then
            PopolniGridVraboteni()
        ElseIf koj = 2 Then
            PopolniGridProekti()
        Else
            PopolniGridAktivnosti()
        End If
        Prebaraj = koj
    End Sub

    ''' <summary>
    ''' Fills the lookup grid with active users whose key is above 1, so keys 0 and 1 never appear.
    ''' It also sets the headers and widths.
    ''' </summary>
    Public Sub PopolniGridVraboteni()

        Dim conSifrarnik As New SqlClient.SqlConnection
        Dim bs As New BindingSource
        Dim sql As String


        conSifrarnik.ConnectionString = Konekcija
        sql = "SELECT korKluc, korIme + ' ' + korPrezime AS ImePrezime FROM dKorisnici WHERE korStatus = 1 AND korKluc > 1"

        Dim dad As New SqlClient.SqlDataAdapter(sql, conSifrarnik)
        Dim ds As New DataSet
        dad.Fill(ds, "dkorisnici")
        bs.DataSource = ds.Tables(0)

        ' Clearing the source first drops the columns generated for the list shown before, so
        ' Columns(0) and Columns(1) refer to this table.
        frmPrikazSifrarnik.gridBaza.DataSource = Nothing
        frmPrikazSifrarnik.gridBaza.DataSource = bs

        frmPrikazSifrarnik.gridBaza.RowHeadersVisible = False

        ' Columns 0 and 1 are set twice. The later assignments win, so the final widths are 100
        ' and 400.
        frmPrikazSifrarnik.gridBaza.Columns(0).Width = 100
        frmPrikazSifrarnik.gridBaza.Columns(1).Width = 150
        frmPrikazSifrarnik.gridBaza.Columns(0).Width = 100
        frmPrikazSifrarnik.gridBaza.Columns(0).HeaderText = "Досие"
        frmPrikazSifrarnik.gridBaza.Columns(1).Width = 400
        frmPrikazSifrarnik.gridBaza.Columns(1).HeaderText = "Име и презиме"

    End Sub

    ''' <summary>
    ''' Refilters the employee lookup with the text typed in txtPrebaraj, using the same key and
    ''' status limits as PopolniGridVraboteni.
    ''' </summary>
    Public Sub barajGridVraboteni()
        Dim conSifrarnik As New SqlClient.SqlConnection
        Dim bs As New BindingSource
        Dim sql As String


        conSifrarnik.ConnectionString = Konekcija


        ' With BarajPo 0, typing "Pe" matches a first name or a surname starting with "Pe". With
        ' BarajPo 1 both terms test the surname. Empty text becomes the pattern "%", which matches
        ' every row.
        If BarajPo = 0 Then
            KojClen = "korIme"
            KojClen2 = "korPrezime"
        ElseIf BarajPo = 1 Then
            KojClen = "korPrezime"
            KojClen2 = "korPrezime"
        End If
        sql = "SELECT korKluc, korIme + ' ' + korPrezime AS ImePrezime FROM dKorisnici WHERE korKluc > 1 AND korStatus = 1 AND (" & KojClen & " LIKE @tekst + '%' OR " & KojClen2 & " LIKE @tekst + '%')"

        Dim dad As New SqlClient.SqlDataAdapter(sql, conSifrarnik)
        ' The typed text goes in as a parameter. Only the fixed column names are spliced into the
        ' SQL text.
        dad.SelectCommand.Parameters.AddWithValue("@tekst", frmPrikazSifrarnik.txtPrebaraj.Text)
        Dim ds As New DataSet
        dad.Fill(ds, "dkorisnici")

        bs.DataSource = ds.Tables(0)

        frmPrikazSifrarnik.gridBaza.DataSource = Nothing

        frmPrikazSifrarnik.gridBaza.DataSource = bs

        frmPrikazSifrarnik.gridBaza.RowHeadersVisible = False
        frmPrikazSifrarnik.gridBaza.Columns(0).Width = 100
        frmPrikazSifrarnik.gridBaza.Columns(1).Width = 150
        frmPrikazSifrarnik.gridBaza.Columns(0).Width = 100
        frmPrikazSifrarnik.gridBaza.Columns(0).HeaderText = "Досие"
        frmPrikazSifrarnik.gridBaza.Columns(1).Width = 400
        frmPrikazSifrarnik.gridBaza.Columns(1).HeaderText = "Име и презиме"
    End Sub

    ''' <summary>
    ''' Fills the grid with active projects whose key is above 1, showing key, code and name.
    ''' </summary>
    Public Sub PopolniGridProekti()

        Dim conSifrarnik As New SqlClient.SqlConnection
        Dim bs As New BindingSource
        Dim sql As String


        conSifrarnik.ConnectionString = Konekcija
        sql = "SELECT proKluc, proSifra, proIme FROM dProekti WHERE proStatus = 1 AND proKluc > 1"


        Dim dad As New SqlClient.SqlDataAdapter(sql, conSifrarnik)
        Dim ds As New DataSet
        dad.Fill(ds, "dProekti")

        bs.DataSource = ds.Tables(0)

        frmPrikazSifrarnik.gridBaza.DataSource = Nothing

        frmPrikazSifrarnik.gridBaza.DataSource = bs

        frmPrikazSifrarnik.gridBaza.RowHeadersVisible = False

        frmPrikazSifrarnik.gridBaza.Columns(0).Width = 50
        frmPrikazSifrarnik.gridBaza.Columns(0).HeaderText = "#"
        frmPrikazSifrarnik.gridBaza.Columns(1).Width = 100
        frmPrikazSifrarnik.gridBaza.Columns(1).HeaderText = "Тех. број"
        ' A width of 5000 lets the name column run past the visible grid, so long names are not
        ' cut off.
        frmPrikazSifrarnik.gridBaza.Columns(2).Width = 5000
        frmPrikazSifrarnik.gridBaza.Columns(2).HeaderText = "Опис-Име"
    End Sub

    ''' <summary>
    ''' The search uses proKluc &gt;= 1, so a project with key 1 can appear here even though
    ''' PopolniGridProekti leaves it out.
    ''' </summary>
    Public Sub barajGridProekti()
        Dim conSifrarnik As New SqlClient.SqlConnection
        Dim bs As New BindingSource
        Dim sql As String


        conSifrarnik.ConnectionString = Konekcija


        ' With BarajPo 0, a code starting with the text or a name containing it matches. With
        ' BarajPo 1 both terms test the name, and the "contains" term already covers the prefix
        ' term, so any name containing the text matches.
        If BarajPo = 0 Then
            KojClen = "proSifra"
            KojClen2 = "proIme"
        ElseIf BarajPo = 1 Then
            KojClen = "proIme"
            KojClen2 = "proIme"
        End If
        sql = "SELECT proKluc, proSifra, proIme FROM dProekti WHERE proKluc >= 1 AND proStatus = 1 AND (" & KojClen & " LIKE @tekst + '%' OR " & KojClen2 & " LIKE '%' + @tekst + '%')"

        Dim dad As New SqlClient.SqlDataAdapter(sql, conSifrarnik)
        dad.SelectCommand.Parameters.AddWithValue("@tekst", frmPrikazSifrarnik.txtPrebaraj.Text)
        Dim ds As New DataSet
        dad.Fill(ds, "dProekti")

        bs.DataSource = ds.Tables(0)

        frmPrikazSifrarnik.gridBaza.DataSource = Nothing

        frmPrikazSifrarnik.gridBaza.DataSource = bs

        frmPrikazSifrarnik.gridBaza.RowHeadersVisible = False
        frmPrikazSifrarnik.gridBaza.Columns(0).Width = 50
        frmPrikazSifrarnik.gridBaza.Columns(0).HeaderText = "#"
        frmPrikazSifrarnik.gridBaza.Columns(1).Width = 100
        frmPrikazSifrarnik.gridBaza.Columns(1).HeaderText = "Тех. број"
        frmPrikazSifrarnik.gridBaza.Columns(2).Width = 5000
        frmPrikazSifrarnik.gridBaza.Columns(2).HeaderText = "Опис-Име"
    End Sub

    ''' <summary>
    ''' Selects no key column, so cell 0 of an activity row holds aktSifra, and that is the value
    ''' VratiGo returns for activities.
    ''' </summary>
    Public Sub PopolniGridAktivnosti()

        Dim conSifrarnik As New SqlClient.SqlConnection
        Dim bs As New BindingSource
        Dim sql As String


        conSifrarnik.ConnectionString = Konekcija
        sql = "SELECT aktSifra, aktIme FROM dAktivnosti WHERE aktStatus = 1 AND aktKluc >= 1"


        Dim dad As New SqlClient.SqlDataAdapter(sql, conSifrarnik)
        Dim ds As New DataSet
        dad.Fill(ds, "dAktivnosti")

        bs.DataSource = ds.Tables(0)

        frmPrikazSifrarnik.gridBaza.DataSource = Nothing

        frmPrikazSifrarnik.gridBaza.DataSource = bs

        frmPrikazSifrarnik.gridBaza.RowHeadersVisible = False
        frmPrikazSifrarnik.gridBaza.Columns(0).Width = 100
        frmPrikazSifrarnik.gridBaza.Columns(0).HeaderText = "Шифра"
        frmPrikazSifrarnik.gridBaza.Columns(1).Width = 400
        frmPrikazSifrarnik.gridBaza.Columns(1).HeaderText = "Опис-Име"
    End Sub

    Public Sub barajGridAktivnost()
        Dim conSifrarnik As New SqlClient.SqlConnection
        Dim bs As New BindingSource
        Dim sql As String


        conSifrarnik.ConnectionString = Konekcija

        ' With BarajPo 0, a code containing the text or a name starting with it matches. With
        ' BarajPo 1 any name containing the text matches.
        If BarajPo = 0 Then
            KojClen = "aktSifra"
            KojClen2 = "aktIme"
        ElseIf BarajPo = 1 Then
            KojClen = "aktIme"
            KojClen2 = "aktIme"
        End If
        sql = "SELECT aktSifra, aktIme FROM dAktivnosti WHERE aktKluc >= 1 AND aktstatus = 1 AND (" & KojClen & " LIKE '%' + @tekst + '%' OR " & KojClen2 & " LIKE @tekst + '%')"

        Dim dad As New SqlClient.SqlDataAdapter(sql, conSifrarnik)
        dad.SelectCommand.Parameters.AddWithValue("@tekst", frmPrikazSifrarnik.txtPrebaraj.Text)
        Dim ds As New DataSet
        dad.Fill(ds, "dAktivnosti")

        bs.DataSource = ds.Tables(0)

        frmPrikazSifrarnik.gridBaza.DataSource = Nothing

        frmPrikazSifrarnik.gridBaza.DataSource = bs

        frmPrikazSifrarnik.gridBaza.RowHeadersVisible = False
        frmPrikazSifrarnik.gridBaza.Columns(0).Width = 100
        frmPrikazSifrarnik.gridBaza.Columns(0).HeaderText = "Шифра"
        frmPrikazSifrarnik.gridBaza.Columns(1).Width = 400
        frmPrikazSifrarnik.gridBaza.Columns(1).HeaderText = "Опис-Име"
    End Sub
#End Region

    ''' <summary>
    ''' Needs a current row in the lookup grid. The parameter hides the module field vrateno, and
    ''' because it is passed ByVal, that field is never changed here. The cell text is converted to
    ''' Integer on assignment, so "15" returns 15, and text that is not a number, such as an
    ''' activity code with letters, throws. With no As clause the function returns Object.
    ''' </summary>
    Public Function VratiGo(ByVal vrateno As Integer)
        vrateno = frmPrikazSifrarnik.gridBaza.CurrentRow.Cells(0).Value.ToString
        Return vrateno
    End Function
End Module
