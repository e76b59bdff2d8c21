' Lets the user assign locations to the user whose key is held in KorisnikVoPrivilegii, storing
' each assignment as a row in dPrivLokacii. On load, the combo box is filled with locations, and
' the grid shows only that user's rows, filtered by prlDosie. Adding a row needs two calls in
' order: MaxSifra computes the next key into kojaSifra, then NovPodatok inserts with it. Both
' insert and delete reload the grid afterwards.
Imports System.Data.SqlClient
Public Class frmPrivilegijaLokacija
    ''' <summary>
    ''' Next key to insert, written by MaxSifra and read by NovPodatok; as a form field it persists
    ''' between button clicks.
    ''' </summary>
    Dim kojaSifra As Integer

    Private Sub frmPrivilegijaLokacija_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopolniLokacii()
        PopolniGrid()
    End Sub

    Private Sub PopolniLokacii()
        VidoviLokacii()
        ' dsLokacii is read right after VidoviLokacii, so that call must come first.
        cmbLokacija.DataSource = dsLokacii.Tables(0)
        cmbLokacija.DisplayMember = "lokIme"
        cmbLokacija.ValueMember = "lokKluc"
    End Sub

    Private Sub PopolniGrid()

        Dim Konekcija As New SqlClient.SqlConnection
        Konekcija.ConnectionString = ModulOpst.Konekcija

        Dim KomandaSQL As SqlClient.SqlDataAdapter
        Dim to_gridTable As New BindingSource
        Dim dataset_DB As DataSet

        Dim SelectSQL As String = "SELECT prlKluc, prlLokacija FROM dPrivLokacii WHERE prlDosie = @dosie"
        KomandaSQL = New SqlClient.SqlDataAdapter(SelectSQL, Konekcija)
        KomandaSQL.SelectCommand.Parameters.AddWithValue("@dosie", KorisnikVoPrivilegii)
        dataset_DB = New DataSet
        ' The adapter opens and closes the connection itself, so the connection is never opened
        ' explicitly here.
        KomandaSQL.Fill(dataset_DB, "dPrivLokacii")

        to_gridTable.DataSource = dataset_DB.Tables(0)
        ' Clearing the DataSource before rebinding makes the grid rebuild its columns from the
        ' fresh table.
        gridBaza.DataSource = Nothing
        gridBaza.DataSource = to_gridTable

        gridBaza.RowHeadersWidth = 20

        ' Columns(0) and Columns(1) follow the SELECT order, prlKluc then prlLokacija, so
        ' reordering the query changes which column gets which header.
        gridBaza.Columns(0).Width = 60
        gridBaza.Columns(0).HeaderText = "#"

        gridBaza.Columns(1).Width = 185
        gridBaza.Columns(1).HeaderText = "Локација"

        gridBaza.Columns(0).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
        gridBaza.Columns(1).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
    End Sub

    Private Sub NovPodatok()

        Dim Konekcija As New SqlClient.SqlConnection
        Dim Komanda As New SqlClient.SqlCommand

        Dim Instrukcija As String

        Konekcija.ConnectionString = ModulOpst.Konekcija

        Instrukcija = "INSERT INTO dPrivLokacii(prlKluc, prlDosie, prlLokacija)" & _
                        " values (@kluc, @dosie, @lokacija)"

        Komanda.CommandText = Instrukcija
        Komanda.Connection = Konekcija

        Konekcija.Open()

        Komanda = New SqlClient.SqlCommand(Instrukcija, Konekcija)
        ' For example, if MaxSifra read a maximum of 7, kojaSifra is 8 and "8" is inserted as
        ' prlKluc.
        Komanda.Parameters.AddWithValue("@kluc", CStr(kojaSifra))
        Komanda.Parameters.AddWithValue("@dosie", CStr(KorisnikVoPrivilegii))
        ' SelectedValue is the chosen lokKluc, because ValueMember was set in PopolniLokacii.
        Komanda.Parameters.AddWithValue("@lokacija", CStr(CInt(cmbLokacija.SelectedValue)))
        Komanda.ExecuteNonQuery()

        Konekcija.Close()

        PopolniGrid()
    End Sub

    Private Sub BrisiPodatok()
        ' With no current row there is no key to delete, so nothing happens.
        If gridBaza.CurrentRow Is Nothing Then Exit Sub

        Dim Konekcija As New SqlClient.SqlConnection
        Dim Komanda As New SqlClient.SqlCommand

        Dim Instrukcija As String = "DELETE FROM dPrivLokacii WHERE prlKluc = @kluc AND prlDosie = @dosie"

        Konekcija.ConnectionString = ModulOpst.Konekcija
        Komanda.CommandText = Instrukcija
        Komanda.Connection = Konekcija
        ' The delete matches both key and user, because MaxSifra numbers prlKluc separately for
        ' each prlDosie and equal keys can exist for different users.
        Komanda.Parameters.AddWithValue("@kluc", gridBaza.CurrentRow.Cells(0).Value)
        Komanda.Parameters.AddWithValue("@dosie", KorisnikVoPrivilegii)

        Konekcija.Open()
        Komanda.ExecuteNonQuery()

        Konekcija.Close()

        PopolniGrid()
    End Sub

    Private Sub MaxSifra()
        ' Any exception, including a failed connection, is caught silently, and kojaSifra keeps
        ' its earlier value.
        Try
            Dim Konekcija As New SqlClient.SqlConnection
            Dim Komanda As New SqlClient.SqlCommand
            Dim Instrukcija As String
            Dim Kluc As String

            Konekcija.ConnectionString = ModulOpst.Konekcija

            Instrukcija = "SELECT Max (prlKluc) FROM dPrivLokacii WHERE  prlDosie = @dosie"
            Komanda.CommandText = Instrukcija
            Komanda.Connection = Konekcija

            Konekcija.Open()
            Komanda = New SqlClient.SqlCommand(Instrukcija, Konekcija)
            Komanda.Parameters.AddWithValue("@dosie", KorisnikVoPrivilegii)

            Dim Reader As SqlClient.SqlDataReader
            Reader = Komanda.ExecuteReader
            If Reader.HasRows Then
                While Reader.Read = True
                    ' MAX always returns one row, NULL when the user holds no entries; kojaSifra
                    ' then keeps its previous value, 0 on first use.
                    If IsDBNull(Reader.GetValue(0)) Then Exit While
                    Kluc = CStr(CDbl(Reader.GetValue(0)))
                    ' Kluc is a string, so VB converts it back to a number for the addition: "7" +
                    ' 1 gives 8.
                    kojaSifra = Kluc + 1
                End While
            Else

                Try

                Catch ex As Exception

                End Try
            End If

            Konekcija.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' MaxSifra must run first so that NovPodatok inserts with a fresh kojaSifra.
        MaxSifra()
        NovPodatok()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        BrisiPodatok()
    End Sub
End Class
