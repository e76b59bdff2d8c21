' Stand-in for the Crystal Reports runtime (CrystalDecisions.CrystalReports.Engine and CrystalDecisions.Shared).
' No report layout is rendered: a report keeps its file name and the data handed to it, for the viewer to show.
Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Public ReadOnly Property FileName As String
        Public ReadOnly Property Data As DataSet
        Public ReadOnly Property DataSourceConnections As New CrystalDecisions.Shared.DataSourceConnections

        Public Sub Load(ByVal filename As String)
            If Not IO.File.Exists(filename) Then Throw New IO.FileNotFoundException("Report file not found", filename)
            _FileName = filename
        End Sub

        ''' <summary>
        ''' Here it only checks that Load was called; the Crystal runtime checks the report's
        ''' database connection and tables instead.
        ''' </summary>
        Public Sub VerifyDatabase()
            If _FileName Is Nothing Then Throw New InvalidOperationException("No report is loaded.")
        End Sub

        Public Sub SetDataSource(ByVal dataSet As DataSet)
            _Data = dataSet
        End Sub
    End Class
End Namespace

Namespace CrystalDecisions.Shared

    Public Class DataSourceConnections
        Private ReadOnly connections As New List(Of ConnectionInfo) From {New ConnectionInfo}

        Default Public ReadOnly Property Item(ByVal index As Integer) As ConnectionInfo
            Get
                Return connections(index)
            End Get
        End Property
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String
        Public Property DatabaseName As String
        Public Property UserID As String
        Public Property Password As String

        Public Sub SetConnection(ByVal server As String, ByVal database As String, ByVal user As String, ByVal password As String)
            ServerName = server
            DatabaseName = database
            UserID = user
            Me.Password = password
        End Sub
    End Class
End Namespace
