''' <summary>
''' Lets one user's links to organisational units, keyed by KorisnikVoPrivilegii, be listed, added
''' and removed in the dPrivDelEdinici table. Loading binds the unit combo and fills the grid with
''' that user's rows. An add click first has MaxSifra put the next per-user key in the field
''' kojaSifra, then NovPodatok inserts that key with the chosen unit. A delete click removes the
''' grid's current row. Both changes end by calling PopolniGrid, so the grid is reread from the
''' database rather than edited in place.
''' </summary>
Public Class frmPrivilegijaDelEdinica

    Private Sub frmPrivilegijaDelEdinica_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopolniDelEdinici()
        PopolniGrid()
    End Sub

    Private Sub PopolniDelEdinici()
        VidoviDelEdinici()

        ' Bound right after VidoviDelEdinici runs, reading dsDelEdinici.Tables(0).
        cmbDelEdinica.DataSource = dsDelEdinici.Tables(0)
        cmbDelEdinica.DisplayMember = "ediOpis"
        cmbDelEdinica.ValueMember = "ediKluc"
    End Sub


    Private Sub PopolniGrid()
        Dim baza As New SqlClient.SqlConnection
        baza.ConnectionString = Konekcija
        Dim Podatoci As String = "SELECT preKluc, preLokacija FROM dPrivDelEdinici WHERE preDosie = @dosie"
        Dim da As New SqlClient.SqlDataAdapter(Podatoci, baza)
        ' The user filter is read on every call, so the grid follows whatever KorisnikVoPrivilegii
        ' holds when it is refilled.
        da.SelectCommand.Parameters.AddWithValue("@dosie", KorisnikVoPrivilegii)
        Dim ds As New DataSet
        Dim bs As New BindingSource
        da.Fill(ds, "dPrivDelEdinici")

        bs.DataSource = ds.Tables(0)
        ' Clearing the source before binding the new BindingSource makes the grid rebuild its
        ' columns from the fresh DataSet on each reload, and the settings below then size and
        ' label them.
        gridBaza.DataSource = Nothing
        gridBaza.DataSource = bs


        gridBaza.RowHeadersWidth = 20
        ' Column indexes follow the SELECT order: 0 is preKluc, 1 is preLokacija.
        gridBaza.Columns(0).Width = 20
        gridBaza.Columns(0).HeaderText = "#"
        gridBaza.Columns(1).Width = 40
        gridBaza.Columns(1).HeaderText = "Орг. Еди."

        gridBaza.Columns(0).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
        gridBaza.Columns(1).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
    End Sub

    Private Sub NovPodatok()
        Dim baza As New SqlClient.SqlConnection
        Dim pod As New SqlClient.SqlCommand
        baza.ConnectionString = Konekcija
        Dim cmdstr As String = "INSERT INTO dPrivDelEdinici(preKluc, preDosie, preLokacija) values (@kluc, @dosie, @lokacija)"
        pod.CommandText = cmdstr
        pod.Connection = baza
        baza.Open()
        pod = New SqlClient.SqlCommand(cmdstr, baza)
        pod.Parameters.AddWithValue("@kluc", kojaSifra)
        pod.Parameters.AddWithValue("@dosie", KorisnikVoPrivilegii)
        ' Stores the ediKluc of the chosen unit, the combo's ValueMember.
        pod.Parameters.AddWithValue("@lokacija", CInt(cmbDelEdinica.SelectedValue))
        pod.ExecuteNonQuery()
        baza.Close()
        PopolniGrid()
    End Sub

    Private Sub BrisiPodatok()
        ' An empty grid has no current row, so there is nothing to delete.
        If gridBaza.CurrentRow Is Nothing Then Exit Sub

        Dim baza As New SqlClient.SqlConnection
        Dim pod As New SqlClient.SqlCommand
        Dim brisipod As String = "DELETE FROM dPrivDelEdinici WHERE preKluc = @kluc AND preDosie = @dosie"
        ' MaxSifra numbers preKluc per user, so the same key can exist for other users; preDosie
        ' narrows the delete to this one.
        pod.Parameters.AddWithValue("@kluc", gridBaza.CurrentRow.Cells(0).Value.ToString)
        pod.Parameters.AddWithValue("@dosie", KorisnikVoPrivilegii)
        baza.ConnectionString = Konekcija
        pod.CommandText = brisipod
        pod.Connection = baza
        baza.Open()
        pod.ExecuteNonQuery()
        baza.Close()
        PopolniGrid()
    End Sub

    ''' <summary>
    ''' Any error here is swallowed, so kojaSifra keeps its earlier value and the insert that
    ''' follows still runs with it.
    ''' </summary>
    Private Sub MaxSifra()
        Try
            Dim max As String
            Dim baza As New SqlClient.SqlConnection
            Dim pod As New SqlClient.SqlCommand
            baza.ConnectionString = Konekcija
            Dim delSifra As String = "SELECT Max (preKluc) FROM dPrivDelEdinici WHERE  preDosie = @dosie"
            pod.CommandText = delSifra
            pod.Connection = baza
            baza.Open()
            pod = New SqlClient.SqlCommand(delSifra, baza)
            pod.Parameters.AddWithValue("@dosie", KorisnikVoPrivilegii)
            Dim chitaj As SqlClient.SqlDataReader
            chitaj = pod.ExecuteReader
            If chitaj.HasRows Then
                While chitaj.Read
                    ' Keys are numbered per user: a highest preKluc of 4 gives 5. With no rows MAX
                    ' returns NULL and kojaSifra keeps its last value, 0 on a fresh form.
                    If IsDBNull(chitaj.GetValue(0)) Then Exit While
                    ' The value passes through Double into the String max, and max + 1 converts it
                    ' back to a number for the Integer kojaSifra.
                    max = CDbl(chitaj.GetValue(0))
                    kojaSifra = max + 1
                End While
            Else
                Try

                Catch ex As Exception

                End Try
            End If
            baza.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' MaxSifra must run first: it sets kojaSifra, which NovPodatok inserts as preKluc.
        MaxSifra()
        NovPodatok()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        BrisiPodatok()
    End Sub


    ''' <summary>
    ''' Form-level key that MaxSifra sets and NovPodatok inserts; it starts at 0 and keeps its value
    ''' between clicks.
    ''' </summary>
    Dim kojaSifra As Integer


End Class
