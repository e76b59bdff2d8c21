' Test helpers: the program's forms run on one UI thread as in the program; message boxes that the code
' opens are answered; the database rows that tests make are cleared through the program's connection.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Ui
    Private invoker As Control
    ' An exception that an event handler of the program threw, which WinForms would otherwise show and swallow.
    Private uiFailure As Exception

    Private Sub EnsureThread()
        If invoker IsNot Nothing Then Return
        ' The report placeholders, under the names the code loads (DESIGN: Mono reads J:\Reports\x as one file name).
        For Each report In IO.Directory.GetFiles(IO.Path.Combine(Repo.Root, "reports"))
            IO.File.Copy(report, "J:\Reports\" & IO.Path.GetFileName(report), True)
            IO.File.Copy(report, ModulOpst.PatekaPrint & "\" & IO.Path.GetFileName(report), True)
        Next
        Dim ready As New ManualResetEvent(False)
        Dim worker As New Thread(Sub()
                                     AddHandler Application.ThreadException, Sub(sender, e) uiFailure = e.Exception
                                     invoker = New Control
                                     invoker.CreateControl()
                                     Dim handle = invoker.Handle
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
        worker.SetApartmentState(ApartmentState.STA)
        worker.IsBackground = True
        worker.Start()
        ready.WaitOne()
    End Sub

    Public Sub Run(ByVal action As Action)
        EnsureThread()
        Dim failure As Exception = Nothing
        uiFailure = Nothing
        invoker.Invoke(Sub()
                           Try
                               action()
                           Catch ex As Exception
                               failure = ex
                           End Try
                       End Sub)
        If failure Is Nothing Then failure = uiFailure
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Runs the action on the UI thread and answers each message box it opens; gives back their texts.
    ' A folder dialog is answered with the given folder.
    ' An input box (a plain Form with a TextBox under Mono) is answered with input; its text is given back as "input: <offered text>".
    Public Function Answering(ByVal action As Action, Optional ByVal answer As DialogResult = DialogResult.OK, Optional ByVal folder As String = Nothing, Optional ByVal input As String = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Run(Sub()
                Dim timer As New Windows.Forms.Timer With {.Interval = 150}
                AddHandler timer.Tick, Sub()
                                           For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                               Dim field = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                               texts.Add(CStr(field.GetValue(box)))
                                               box.DialogResult = answer
                                           Next
                                           For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType() Is GetType(Form) AndAlso f.Modal).ToList()
                                               Dim field = box.Controls.OfType(Of TextBox)().Single()
                                               texts.Add("input: " & field.Text)
                                               field.Text = input
                                               box.DialogResult = DialogResult.OK
                                           Next
                                           For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "DialogForm").ToList()
                                               Dim owner = CType(dialog.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), FolderBrowserDialog)
                                               owner.SelectedPath = folder
                                               dialog.DialogResult = DialogResult.OK
                                           Next
                                       End Sub
                timer.Start()
                Try
                    action()
                Finally
                    timer.Stop()
                    timer.Dispose()
                End Try
            End Sub)
        Return texts
    End Function

    ' Raises a control's event as the user's action would (On<Event> is protected).
    Public Sub Raise(ByVal target As Control, ByVal method As String, Optional ByVal args As EventArgs = Nothing)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {If(args, EventArgs.Empty)})
    End Sub

    ' The grid's rows as the user sees them, the given columns (all when none are given) joined with "|".
    Public Function Cells(ByVal grid As DataGridView, ByVal ParamArray columns As Integer()) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join("|",
            If(columns.Length = 0, Enumerable.Range(0, r.Cells.Count).ToArray(), columns).Select(Function(c) CStr(r.Cells(c).FormattedValue)))).ToList()
    End Function

    ' A control of a form by name (controls are Friend, so late binding does not see them).
    Public Function Member(ByVal owner As Object, ByVal name As String) As Object
        Return owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(owner)
    End Function

End Module

Friend Module Db
    Public Function Query(ByVal sql As String) As DataTable
        Using con As New SqlConnection(ModulOpst.Konekcija), da As New SqlDataAdapter(sql, con)
            Dim table As New DataTable
            da.Fill(table)
            Return table
        End Using
    End Function

    Public Sub Execute(ByVal sql As String)
        Using con As New SqlConnection(ModulOpst.Konekcija), cmd As New SqlCommand(sql, con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' An employee of location 1 (level 1) with the given key.
    Public Sub AddEmployee(ByVal key As Integer, ByVal name As String, ByVal surname As String, Optional ByVal location As Integer = 1)
        Execute("INSERT INTO dKorisnici (korKluc, korIme, korPrezime, korUser, korLozinka, korPrivilegii, korStatus, korFirma, korSektor) VALUES (" &
                key & ", N'" & name & "', N'" & surname & "', N'user" & key & "', N'pass', 1, 1, 1, " & location & ")")
    End Sub

    ' One dRabVreme entry as frmRabotnoVreme writes it, from hh:mm to hh:mm of the day.
    Public Sub AddEntry(ByVal employee As Integer, ByVal day As Date, ByVal key As Integer, ByVal fromTime As String, ByVal toTime As String,
                        Optional ByVal activity As Integer = 1000, Optional ByVal project As Integer = 0, Optional ByVal location As Integer = 1)
        Dim start = day.Date + TimeSpan.Parse(fromTime)
        Dim finish = day.Date + TimeSpan.Parse(toTime)
        Dim minutes = CInt((finish - start).TotalMinutes)
        Using con As New SqlConnection(ModulOpst.Konekcija), cmd As New SqlCommand(
            "INSERT INTO dRabVreme(vreKluc, vreDosie, vreData, vreDataOd, vreDataDo, vreCas, vreMin, vreAktivnost, vreProekt, vreLokacija, vreOpis, vreOdobreno) " &
            "VALUES (@kluc, @dosie, @data, @od, @do, @cas, @min, @akt, @pro, @lok, N'opis', 0)", con)
            cmd.Parameters.AddWithValue("@kluc", key)
            cmd.Parameters.AddWithValue("@dosie", employee)
            cmd.Parameters.AddWithValue("@data", day.Date)
            cmd.Parameters.AddWithValue("@od", start)
            cmd.Parameters.AddWithValue("@do", finish)
            cmd.Parameters.AddWithValue("@cas", minutes \ 60)
            cmd.Parameters.AddWithValue("@min", minutes Mod 60)
            cmd.Parameters.AddWithValue("@akt", activity)
            cmd.Parameters.AddWithValue("@pro", project)
            cmd.Parameters.AddWithValue("@lok", location)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Back to the seed rows of db/schema.sql, with the administrator's first password changed.
    Public Sub Reset(Optional ByVal adminPassword As String = "tajna")
        Execute("DELETE FROM dRabVreme; DELETE FROM dMesecna; DELETE FROM dPrintSQL; DELETE FROM dPrivLokacii; DELETE FROM dPrivDelEdinici; " &
                "DELETE FROM dKorisnici WHERE korKluc > 1; DELETE FROM dProekti WHERE proKluc > 0; DELETE FROM dLokacii WHERE lokKluc > 1; DELETE FROM dDelEdinica WHERE ediKluc > 1; DELETE FROM dFirmi WHERE firKluc > 1; " &
                "DELETE FROM dAktivnosti WHERE aktKluc NOT IN (0, 1000, 2000, 5100, 5200, 5300, 5400, 5500); " &
                "UPDATE dKorisnici SET korLozinka = '" & adminPassword & "' WHERE korKluc = 1")
    End Sub
End Module

Friend Module Program
    ' The program's default form instances; they are per thread, so use them inside Run only.
    Public ReadOnly Property Forms As Global.CybeLio.My.MyProject.MyForms
        Get
            Return Global.CybeLio.My.MyProject.Forms
        End Get
    End Property

    ' Opens the main window as the program does and logs in through frmVlez.
    Public Sub StartAndLogIn(Optional ByVal user As String = "admin", Optional ByVal password As String = "tajna")
        Run(Sub()
                Forms.frmGlavna.Show()
                Application.DoEvents()
                Forms.frmVlez.txtKorisnikID.Text = user
                Forms.frmVlez.txtKorisnikLozinka.Text = password
                Forms.frmVlez.btnVlez.PerformClick()
            End Sub)
    End Sub

    ' Closes every form the program opened, so that the next test starts afresh.
    Public Sub CloseAll()
        Run(Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                    f.Close()
                    f.Dispose()
                Next
            End Sub)
    End Sub
End Module

Friend Module Repo
    ' The checkout's root folder, found upward from the test assembly.
    Public ReadOnly Property Root As String
        Get
            Dim folder = AppDomain.CurrentDomain.BaseDirectory
            While Not IO.File.Exists(IO.Path.Combine(folder, "db", "schema.sql"))
                folder = IO.Path.GetDirectoryName(folder.TrimEnd(IO.Path.DirectorySeparatorChar))
            End While
            Return folder
        End Get
    End Property
End Module

Friend Module Mail
    ' The messages the mail server stand-in kept (.run/mail), oldest first, as recipient, subject and body.
    Public Function Received() As List(Of String())
        Dim folder = IO.Path.Combine(Repo.Root, ".run", "mail")
        Return IO.Directory.GetFiles(folder, "*.eml").OrderBy(Function(f) f).Select(AddressOf Parse).ToList()
    End Function

    Private Function Parse(ByVal file As String) As String()
        Dim message = IO.File.ReadAllText(file)
        Dim split = message.IndexOf(vbCrLf & vbCrLf)
        Dim headers = message.Substring(0, split).Replace(vbCrLf & " ", " ").Split({vbCrLf}, StringSplitOptions.None)
        Dim header = Function(name As String) headers.First(Function(h) h.StartsWith(name & ": ")).Substring(name.Length + 2)
        Dim body = message.Substring(split + 4)
        If headers.Contains("Content-Transfer-Encoding: base64") Then body = Text.Encoding.UTF8.GetString(Convert.FromBase64String(body))
        Return {header("To"), Decode(header("Subject")), body}
    End Function

    ' RFC 2047 encoded words, as Mono writes a non-ASCII subject (Q or B encoding, UTF-8).
    Private Function Decode(ByVal value As String) As String
        Return Text.RegularExpressions.Regex.Replace(value, "=\?utf-8\?([QB])\?(.*?)\?=\s*", Function(m)
            If m.Groups(1).Value = "B" Then Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(m.Groups(2).Value))
            Dim bytes = Text.RegularExpressions.Regex.Matches(m.Groups(2).Value.Replace("_", " "), "=([0-9A-F]{2})|.").Cast(Of Text.RegularExpressions.Match)().Select(Function(c) If(c.Groups(1).Success, Convert.ToByte(c.Groups(1).Value, 16), CByte(AscW(c.Value))))
            Return Text.Encoding.UTF8.GetString(bytes.ToArray())
        End Function, Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
End Module
