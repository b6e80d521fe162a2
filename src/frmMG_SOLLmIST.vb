Imports System.Windows.Forms

Public Class frmMG_SOLLmIST
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Label text shown while chBack is unchecked. TexP is shown in red instead when chBack is
    ''' checked, and chBack_CheckStateChanged switches between them.
    ''' </summary>
    Private TexM As String = "Vom Wert des KTO-Feldes wird der Wert des BTG-Feldes abgezogen (normalerweise zum Jahreswechsel)."
    Private TexP As String = "Zum Wert des KTO-Feldes wird der Wert des BTG-Feldes addiert." &
    vbCrLf & "Nur zur Korrektur!"

    Private TableName As String = ""

    ''' <summary>
    ''' The table name is stored before ShowDialog because the Load handler uses it for the caption,
    ''' the combo contents and the record query.
    ''' </summary>
    Friend Sub [Start](Optional ByVal TName As String = "Mitglieder")
        TableName = TName
        Me.ShowDialog()
    End Sub

    '********************************************************************************
    Private Sub frmDB_SOLLmIST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuMitglieder_Konten")
        Me.Text = TableName
        SollIstFillCombo(Me.coxSOLLIST, 2, TableName)
        Me.Label1.Text = TexM
        ' OK stays disabled when the combo filled above ends up with no text.
        Me.myOK.Enabled = (Me.coxSOLLIST.Text <> "")
    End Sub

    Private Sub coxSOLLIST_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles coxSOLLIST.KeyPress
        ' Character code 27 is Escape, so pressing it in the combo closes the dialog.
        If Asc(e.KeyChar) = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Holds the paired field name from the last confirmed run. A repeat on the same field while
    ''' this form lives adds a warning to the confirmation.
    ''' </summary>
    Private q As String

    Private Sub myOK_MyClick() Handles myOK.MyClick
        Dim cWarn As String
        Dim myRS As New ADODB.Recordset
        Dim cKTO As String = Me.coxSOLLIST.Text
        ' The paired field name keeps all but the last three characters of the chosen name and
        ' appends KEYBTG. For a 7-character name, the first 4 characters are kept. Math.Max stops
        ' Left from getting a negative length for names shorter than three characters.
        Dim cBTG As String = Strings.Left(cKTO, Math.Max(Len(cKTO) - 3, 0)) & KEYBTG

        If cKTO = "" Or cBTG = "" Then Exit Sub

        cWarn = ""
        If cBTG = q Then
            cWarn = vbCr & vbCr & "ACHTUNG!! Sie haben dieses Konto gerade bearbeitet!!"
        End If

        Dim msg As String
        msg = "Von den Feldern: " & cKTO & vbCr & vbCr & "werden die Felder: " & cBTG & vbCr & vbCr
        If Me.chBack.Checked Then
            msg = msg & " ADDIERT!!!!"
        Else
            msg = msg & " abgezogen."
        End If
        msg = msg & vbCrLf & vbCrLf & "Wollen Sie das?" & cWarn
        ' The second button, No, is the default, so pressing Enter cancels rather than starting
        ' the updates.
        If MessageBox.Show(msg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then Exit Sub
        ' Set only after the user confirms, so a cancelled run does not trigger the warning next
        ' time.
        q = cBTG

        Dim cSoll As Decimal
        Dim cIst As Decimal
        Dim cErg As Decimal

        DBOpenMyADODBConn(GloADOConn, GloDBLocalOrServer)
        DBOpenADODBRecordSet(False, GloADOConn, myRS, GetMGSelectedQuery(1, True, TableName), False)
        Try
            Do Until myRS.EOF
                ' Rows with a null paired field are skipped. A null target counts as 0, so a
                ' paired value of 25 gives -25 when subtracting and 25 when adding.
                If Not IsDBNull(myRS.Fields(cBTG).Value) Then
                    cSoll = myRS.Fields(cBTG).Value
                    If IsDBNull(myRS.Fields(cKTO).Value) Then
                        cIst = 0
                    Else
                        cIst = myRS.Fields(cKTO).Value
                    End If
                    If Me.chBack.Checked Then
                        cErg = cIst + cSoll
                    Else
                        cErg = cIst - cSoll
                    End If
                    Dim MGNr As String = "MNr"
                    ' Rows are keyed by the first recordset field, matched against GNr for
                    ' "Gruppen" and MNr otherwise.
                    If TableName = "Gruppen" Then MGNr = "GNr"
                    Dim CmdS As String
                    ' Str always writes a period as the decimal separator, whatever the current
                    ' culture.
                    CmdS = "UPDATE " & TableName & " SET [" & cKTO & "]=" & Str(cErg) & " WHERE [" & MGNr & "]=" & myRS.Fields(0).Value
                    DBExecuteCommand(CmdS, False, False)
                End If
                myRS.MoveNext()
            Loop
        Finally
            ' Closing in Finally releases the recordset even if one of the updates throws.
            myRS.Close()
        End Try
        MessageBox.Show("FERTIG!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        If myfrmDB_DataGrid IsNot Nothing Then myfrmDB_DataGrid.AdapterFill()
        If myfrmDB_Maske IsNot Nothing AndAlso myfrmDB_Maske.Visible Then myfrmDB_Maske.Hide()

    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub


    Private Sub chBack_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chBack.CheckStateChanged
        If Me.chBack.Checked Then
            ' Red text marks the adding mode.
            Me.Label1.ForeColor = System.Drawing.Color.Red
            Me.Label1.Text = TexP
        Else
            Me.Label1.ForeColor = System.Drawing.Color.Black
            Me.Label1.Text = TexM
        End If
    End Sub

End Class
