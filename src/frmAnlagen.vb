' Dialog that links files from a configured folder to one record through a link table named "Anl"
' plus the caller's table name. Start stores the record ID and table, lists the folder into
' lisDateien, fills lisAnlagen with this record's links and then shows the form modally. FilesRead
' must run before ListFill, because ListFill drops any link whose file is not in lisDateien.
' Adding a link inserts a row only when no record links that file yet, and opening hands folder
' plus file name to SendExplorer.
Option Explicit On
Imports ADODB
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Public Class frmAnlagen
    ''' <summary>
    ''' Record ID under which links are inserted and by which ListFill filters them.
    ''' </summary>
    Dim RelaID As Integer
    ''' <summary>
    ''' Set in Start from the defined size of the Anlage column and used as the longest file name
    ''' that can be stored.
    ''' </summary>
    Dim MaxFileLen As Short
    ''' <summary>
    ''' Folder path that file names are appended to directly, with no separator added.
    ''' </summary>
    Dim Ordner As String
    ''' <summary>
    ''' Link table name, for example "Kassenbuch" gives "AnlKassenbuch".
    ''' </summary>
    Dim TableName As String
    ''' <summary>
    ''' "Belege" or "Dokumente"; chooses the option key for the folder and the window title.
    ''' </summary>
    Dim BelOrDok As String

    Private Sub frmAnlagen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -----------------------------------------------------------
        ' Fenstervariablen setzen und Aufrufposition herstellen
        ' -----------------------------------------------------------
        SetHelpTopic(Me, "Anlagen")                                    ' Name für Hilfe-Topic setzen
        SetControlFont(Me)                                                 ' Standard-Font setzen
        ' ------------------------------------------------------------
        Dim tip1 As New ToolTip
        tip1.SetToolTip(lisAnlagen, "Öffnen auch mit Doppelklick")
        ' ------------------------------------------------------------
        OptionGetLocation(Me, "")                                      ' Streuung vermeiden, Ort wieder herstellen
    End Sub

    Private Sub frmAnlagen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        OptionPutLocation(Me, "") 'Fensterposition sichern
    End Sub

    Private Sub frmAnlagen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
            ' Bei Esc Dialog beenden
        If CInt(Asc(e.KeyChar)) = System.Windows.Forms.Keys.Escape Then
            Call Me.Close()
        End If
    End Sub
    Private Sub btnADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD.Click
        Dim DataFile As String
        Dim rsAnlage As Recordset
        Dim SQL As String

        rsAnlage = New Recordset
        ' With no selection this is Nothing, which VB compares equal to "", so nothing is added.
        DataFile = lisDateien.SelectedItem

        If DataFile <> "" Then
            ' For example, with a column size of 50 a 51-character name is rejected.
            If Len(DataFile) > MaxFileLen Then
                MessageBox.Show(DataFile & vbNewLine & vbNewLine & "Der Dateiname hat mehr als" & Str(MaxFileLen) & " Zeichen.", "Dateiname zu lang", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                ' The lookup is by file name over all records, not just RelaID, so each file can
                ' be linked to one record only; quotes are doubled for the SQL literal.
                DBOpenADODBRecordSet(False, GloADOConn, rsAnlage, "SELECT * FROM " & TableName & " WHERE Anlage='" & Replace(DataFile, "'", "''") & "';", False)
                If rsAnlage.RecordCount = 0 Then
                    rsAnlage.Close()
                    SQL = "INSERT INTO " & TableName & " (RelaID, Anlage) VALUES (" & RelaID & ",'" & Replace(DataFile, "'", "''") & "')"
                    GloADOConn.Execute(SQL)
                Else
                    ' Shows the first column of the row that already links this file.
                    If MessageBox.Show("Es besteht bereits eine Zuordnung zum Datensatz " & rsAnlage.Fields(0).Value & vbNewLine & vbNewLine &
                                       "Zuordnung löschen?", "Doppelte Zuordnung",
                                       MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                        ' Only removes the old link; a second click is needed to add the new one.
                        DELETE_Anlage(DataFile)

                    End If
                    rsAnlage.Close()

                End If

            End If
        End If
        ' Refreshes the list after every outcome, including the rejected ones.
        ListFill()

    End Sub
    Private Sub btnDELETE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDELETE.Click
        DELETE_Anlage(lisAnlagen.SelectedItem)
        ListFill()
    End Sub
    Private Sub DELETE_Anlage(ByVal Anlage As String)
        Dim rsAnlage As Recordset
        rsAnlage = New Recordset

        ' Only the current row is deleted; the add check keeps it at one row per file name.
        DBOpenADODBRecordSet(False, GloADOConn, rsAnlage, "SELECT * FROM " & TableName & " WHERE Anlage='" & Replace(Anlage, "'", "''") & "';", False)
        If rsAnlage.RecordCount > 0 Then
            rsAnlage.Delete()
        End If
        rsAnlage.Close()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        AnlageOpen()
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Call Me.Close()                                                 ' Formular schließen
    End Sub

    Private Sub lisAnlagen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lisAnlagen.DoubleClick
        AnlageOpen()
    End Sub

    ''' <summary>
    ''' Call order: set record and table, read folder, fill links, read column size, show modally.
    ''' </summary>
    Friend Sub Start(ByVal RelID As Integer, ByVal TabName As String)
        Dim rsAnlage As Recordset

        RelaID = RelID

        If TabName = "Kassenbuch" Then
            BelOrDok = "Belege"
        Else
            BelOrDok = "Dokumente"
        End If

        TableName = "Anl" & TabName
        Me.Text = TabName & " und zugeordnete " & BelOrDok

        FilesRead()
        ListFill()

        rsAnlage = New Recordset
        ' The rows are read only to get the column's defined size from the field schema.
        DBOpenADODBRecordSet(False, GloADOConn, rsAnlage, "SELECT * FROM " & TableName & ";", False)
        MaxFileLen = rsAnlage.Fields("Anlage").DefinedSize
        rsAnlage.Close()

        ' Blocks until the dialog closes.
        Me.ShowDialog()
    End Sub
    Friend Sub FilesRead()

        Ordner = OptionGet("Ordner_" & BelOrDok)
        ' The label shows the option value before PathNameLong converts it.
        laOrdner.Text = "Ordner: " & Ordner
        Ordner = PathNameLong(Ordner)

        Dim DirStr As String

        lisDateien.Items.Clear()
        ' Dir with a pattern returns the first match, and Dir() returns the following ones; ""
        ' ends the list.
        DirStr = Dir(Ordner & "*.*")

        Do While DirStr <> ""
            lisDateien.Items.Add(DirStr)
            DirStr = Dir()
        Loop

    End Sub
    Private Sub ListFill()
        Dim AnlagenName As String
        Dim rsAnlage As Recordset, Sta As Boolean, Stadef As Short
        Dim DeleteRelation As New List(Of String)

        rsAnlage = New Recordset
        ' Loads only the links of the current record.
        DBOpenADODBRecordSet(False, GloADOConn, rsAnlage, "SELECT * FROM " & TableName & " WHERE RelaID=" & RelaID & ";", False)
        lisAnlagen.Items.Clear()

        If rsAnlage.RecordCount > 0 Then
            ' Loop Until checks EOF after the body, so the RecordCount guard keeps an empty result
            ' from being read.
            Do
                AnlagenName = rsAnlage.Fields("Anlage").Value
                ' Ist die Datei vorhanden?
                Sta = False
                ' Linear search of the folder listing for the linked file name.
                For Stadef = 0 To lisDateien.Items.Count - 1

                    If lisDateien.Items(Stadef) = AnlagenName Then
                        Sta = True
                        Exit For
                    End If
                Next Stadef
                If Sta Then
                    lisAnlagen.Items.Add(AnlagenName)
                Else
                    MessageBox.Show("Die Datei >> " & AnlagenName & " << wurde nicht gefunden." & vbNewLine & vbNewLine & "Der Verweis wird gelöscht.", Me.Text, MessageBoxButtons.OK)
                    DeleteRelation.Add(AnlagenName)
                End If
                rsAnlage.MoveNext()
            Loop Until rsAnlage.EOF
            ' Deletions are collected and run only after iteration over rsAnlage has finished.
            For Each Relation As String In DeleteRelation
                DELETE_Anlage(Relation)
            Next
            If lisAnlagen.Items.Count > 0 Then
                ' Preselects the first entry so Open and Delete have a target.
                lisAnlagen.SelectedIndex = 0
            End If
        End If
        rsAnlage.Close()

    End Sub
    Private Sub AnlageOpen()
        ' Joins the folder path and the selected name into the full path.
        SendExplorer(Ordner & lisAnlagen.SelectedItem)
    End Sub

    Private Sub btnOrdner_Click(sender As Object, e As EventArgs) Handles btnOrdner.Click
        Dim frmTmp As frmST_Ordner

        frmTmp = New frmST_Ordner
        ' Passes the fourth character of TableName, the first letter of the caller's table, for
        ' example "K" for "AnlKassenbuch".
        frmTmp.Start(Mid(TableName, 4, 1))

        ' Rereads the folder listing afterwards; lisAnlagen is not refilled here.
        FilesRead()
    End Sub
End Class
