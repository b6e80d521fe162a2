' Loads all rows of the Zählertypen table into a DataSet table named "0" and binds it to the grid
' for editing. The OleDbCommandBuilder derives the write commands from the SELECT, so OK saves
' every grid change through the same adapter. The adapter and dataset are shared fields that Load
' fills, so OK and the new-row button rely on it having run first.
Imports System.Data.OleDb

Public Class frmZähler_Tarife
    Private DataAdapterTyp As OleDbDataAdapter
    Private MyDataset As New DataSet

    Private Sub frmZähler_Tarif_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim MyCMD As OleDbCommand
        Dim MyConn As New OleDbConnection
        SetHelpTopic(Me, "MenuZählertypen_verwalten")

        DataAdapterTyp = New OleDbDataAdapter
        MyCMD = New OleDbCommand
        MyCMD.Connection = MyConn
        MyCMD.CommandText = "SELECT * FROM Zählertypen"
        DataAdapterTyp.SelectCommand = MyCMD
        Dim MyCB As New OleDbCommandBuilder(DataAdapterTyp)
        DBOpenMyOleDBConn(MyConn, GloDBLocalOrServer)

        ' The table name "0" must match the one passed to Update, so both calls address the same
        ' DataTable.
        DataAdapterTyp.Fill(MyDataset, CStr(0))
        MyConn.Close()

        dgridZählertypen.DataSource = MyDataset.Tables(0)

        ' The height grows with the row count; for example, 3 rows give (3+2)*24+100 = 220.
        Me.Height = (MyDataset.Tables(0).Rows.Count + 2) * 24 + 100
    End Sub

    Private Sub mybtnOK_MyClick() Handles mybtnOK.MyClick
        On Error GoTo L0
        ' On failure the message shows and the form stays open for correction, and the beep sounds
        ' only when at least one row was written.
        If DataAdapterTyp.Update(MyDataset, CStr(0)) > 0 Then
            Beep()
        End If
        Me.Close()
        Exit Sub
L0:
        MessageBox.Show("Bitte die Einträge korrigieren!", "Update fehlgeschlagen", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    Private Sub dgridZählertypen_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgridZählertypen.DataError
        MessageBox.Show("Bitte korrigieren!", "Fehlerhafte Eingabe", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub btnNewRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewRow.Click
        Dim TipRow As DataRow = MyDataset.Tables(0).NewRow()
        ' Only the first row of an empty table gets "Wasser". Columns are set by position, and
        ' column 0 is left unset.
        If MyDataset.Tables(0).Rows.Count = 0 Then
            TipRow.Item(1) = "Wasser"
        Else
            TipRow.Item(1) = "??????"
        End If
        TipRow.Item(2) = 0.2
        TipRow.Item(3) = 0
        TipRow.Item(4) = 1
        MyDataset.Tables(0).Rows.Add(TipRow)
    End Sub

End Class
