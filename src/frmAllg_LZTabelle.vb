' Shows one table of the KENNZ database in an editable grid and writes the edits back. The caller
' must set TabName, and may set Headline, before the form loads, because Load builds its SELECT
' from that name. Load also fills the dataset under the same name, which AdapterUpdate later
' writes back. OK saves through the adapter, whose change commands come from a command builder.
' The connection opened in Load stays open until the form closes.
Imports CyviVan.Module1
Imports System.Windows.Forms.DataGridView

Public Class frmAllg_LZTabelle
  Inherits System.Windows.Forms.Form

  Dim OleDbAdapter As New System.Data.OleDb.OleDbDataAdapter
  Dim MyDataset As New DataSet
  Dim OleDbConn As New System.Data.OleDb.OleDbConnection
  ''' <summary>
  ''' Names both the database table and the DataTable inside MyDataset, so Load and AdapterUpdate
  ''' must see the same value.
  ''' </summary>
  Dim TableName As String
  '
  '       Weitere Einträge in der Liste
  '-----------------------------------------------------------
  Public WriteOnly Property Headline As String
    Set(value As String)
      Me.Text = value
    End Set
  End Property

  '
  '       Weitere Einträge in der Liste
  '-----------------------------------------------------------
  Public WriteOnly Property TabName As String
    Set(value As String)
      TableName = value
    End Set
  End Property


  '
  '       Form-Escape
  '-----------------------------------------------------------
  Private Sub frmAllg_LZTabelle_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

    ' Character code 27 is Escape, so pressing Esc closes the form.
    If Asc(e.KeyChar) = 27 Then Me.Close()

  End Sub

  Private Sub frmAllg_LZTabelle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Dim Sql As String
    SetHelpTopic(Me, "Allgemein KENNZ-Datei")

    '-----------------------------------------------------------------------
    ' Datenbank öffnen
    '           MDB-File, SQL-String, Adapter
    OleDbConn = New System.Data.OleDb.OleDbConnection
    DBOpenMyOleDBConn(OleDbConn, GloKENNZFile)
    Sql = "SELECT * FROM " & TableName
    Dim MyOleDBCommand As New Data.OleDb.OleDbCommand
    With MyOleDBCommand
      .Connection = OleDbConn
      .CommandText = Sql
    End With
    OleDbAdapter.SelectCommand = MyOleDBCommand
    ' The builder derives insert, update and delete commands from this SELECT, which lets Update
    ' in AdapterUpdate write grid edits back.
    Dim MyOleDBCommandBuild As New Data.OleDb.OleDbCommandBuilder(OleDbAdapter)
    Try
      OleDbAdapter.Fill(MyDataset, TableName)
    Catch ex As Exception
      MessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      ' Leaving here skips binding and grid layout, so the grid stays empty.
      Exit Sub
    End Try
    ' DB hat jetzt die Felder im Dataset MyDataset vom Typ Tables mit dem Namen TableName
    dgridLZ.DataSource = MyDataset.Tables(TableName)
    '
    '   Window auf gespeicherte Location einstellen
    '
    OptionGetLocation(Me, "")
    '
    '       Grid-Settings
    '-----------------------------------------------------------
    dgridLZ.Columns(0).Visible = False
    ' Column positions are fixed, so the table needs at least three columns, and four when its
    ' name begins with "Bank".
    dgridLZ.Columns(1).Width = 80
    dgridLZ.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
    dgridLZ.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    dgridLZ.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    If Microsoft.VisualBasic.Left(TableName, 4) = "Bank" Then dgridLZ.Columns(3).Width = 200

  End Sub

  Private Sub frmAllg_LZTabelle_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    OptionPutLocation(Me, "")
    ' Closes the connection opened in Load.
    OleDbConn.Close()
  End Sub

  '
  '               alte Eintragungen ändern/löschen
  '----------------------------------------------------
  Private Sub AdapterUpdate()
    On Error GoTo L0
    If MyDataset.HasChanges Then
      ' Update returns the number of rows written. For example, two edited rows give 2 and
      ' DialogResult Yes, which also closes a modal form. With no pending changes, DialogResult is
      ' left unchanged.
      If OleDbAdapter.Update(MyDataset, TableName) > 0 Then
        MessageBox.Show("Änderungen sind übernommen.", "Update der Datenbank", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.DialogResult = DialogResult.Yes
      Else
        Me.DialogResult = DialogResult.No
      End If
    End If
    Exit Sub
L0:
    Dim sError As String = "Update fehlgeschlagen!" & vbCrLf
    ' Error 5 is passed to WindowsSecurityMessage together with the database file; any other error
    ' shows its description.
    If Err.Number = 5 Then
      WindowsSecurityMessage(GloKENNZFile)
    Else
      Call MessageBox.Show(sError & Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If
  End Sub


  '
  '           Cancel-Button
  '----------------------------------------------------
  Private Sub MyCL_MyClick() Handles MyCL.MyClick
    Me.DialogResult = DialogResult.No
    Me.Close()
  End Sub

  '
  '           OK-Button
  '----------------------------------------------------
  Private Sub MyOK_MyClick() Handles MyOK.MyClick
    AdapterUpdate()
    ' OK stays disabled, even after a failed update, until dgridLZ_CellBeginEdit re-enables it on
    ' the next cell edit.
    MyOK.Enabled = False
  End Sub

  Private Sub dgridLZ_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgridLZ.CellBeginEdit
    MyOK.Enabled = True
  End Sub
End Class
