''' <summary>
''' Shows every row of one table in a grid, with the table name as the window title.
''' DBDatabaseOnServer decides whether a MySQL adapter or an OleDb adapter on DBFile reads the rows.
''' In both branches, Finally closes the connection even when Fill throws.
''' </summary>
Public Class frmAllg_DBTable

    Friend Sub Start(ByVal DBFile As String, ByVal TName As String)
        Dim ds As New DataSet()

        If DBDatabaseOnServer(DBFile) Then
            Dim daEL As New MySql.Data.MySqlClient.MySqlDataAdapter(), cmdEL As New MySql.Data.MySqlClient.MySqlCommand()
            Dim con As New MySql.Data.MySqlClient.MySqlConnection()
            DBOpenMySQLConn(con, GloDBLocalOrServer, False, False)
            cmdEL = New MySql.Data.MySqlClient.MySqlCommand()
            cmdEL.Connection = con
            ' Backticks in the table name are doubled, so the name stays one quoted identifier.
            cmdEL.CommandText = "SELECT * FROM `" & Replace(TName, "`", "``") & "`"
            daEL.SelectCommand = cmdEL
            Try
                daEL.Fill(ds, TName)
            Finally
                con.Close()
                con.Dispose()
            End Try

        Else
            Dim daEL As New System.Data.OleDb.OleDbDataAdapter(), cmdEL As New System.Data.OleDb.OleDbCommand()
            Dim con As New System.Data.OleDb.OleDbConnection()
            DBOpenMyOleDBConn(con, DBFile)
            cmdEL.Connection = con
            ' Closing brackets are removed from the name instead of being escaped.
            cmdEL.CommandText = "SELECT * FROM [" & Replace(TName, "]", "") & "]"
            daEL.SelectCommand = cmdEL
            Try
                daEL.Fill(ds, TName)
            Finally
                con.Close()
                con.Dispose()
            End Try
        End If
        ' The grid binds to the DataTable that Fill created under the name TName.
        dgridTable.DataSource = ds.Tables(TName)

        Text = TName
        Me.Show()
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

    Private Sub frmAllg_Tabelle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuAllgemein_Erforschen")
    End Sub
End Class
