' Finds rows in table tssoc206 that share the same orno, acln and asln values and reduces each
' such group to one row. On load, the form lists the .sss files in the lib folder that carry a
' marker line, and double-clicking one fills the connection fields from its key=value lines. Check
' and Correct both call GetDuplicateRecordsInDataSet, which reopens the shared ODBC connection
' from the text boxes and returns the duplicate keys. Correct then reads one surviving row per
' key, builds a batch that deletes every row with that key and reinserts the survivor, and passes
' all batches to executeSqlQueries.
Imports System.Data.Odbc
Public Class Correction
    ''' <summary>
    ''' Replaced on every ConnectToDatabase call and set to Nothing when opening fails, so later
    ''' queries use the connection opened by the most recent lookup.
    ''' </summary>
    Private connection As OdbcConnection

    ''' <summary>
    ''' Looks in the lib folder under the startup path; a missing folder, or a folder with no .sss
    ''' files, shows a message and ends the program with End.
    ''' </summary>
    Private Sub Correction_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strDir As String = System.Windows.Forms.Application.StartupPath
            strDir = strDir & "\lib\"
            If Not System.IO.Directory.Exists(strDir) Then
                MessageBox.Show("Lib folder is not not found. make sure if the program is in correct directory.")
                End
            ElseIf System.IO.Directory.GetFiles(strDir, "*.sss").Length = 0 Then
                MessageBox.Show("The lib folder is empty. program cannot continue with out any SSS configuration files.")
                End
            Else
                Dim files() As String = System.IO.Directory.GetFiles(strDir, "*.sss")

                For Each f As String In files

                    ' A plain substring test on the whole file text, so the marker counts wherever
                    ' it appears.
                    If (System.IO.File.ReadAllText(f).Contains("SatelliteAppln=1028")) Then
                        ' Only the file name is listed; the double-click handler rebuilds the full
                        ' path from the same lib folder.
                        lstSSS.Items.Add(FileIO.FileSystem.GetName(f))
                    End If

                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try



    End Sub

    Private Sub lstSSS_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstSSS.DoubleClick
        Dim fileName As String = ""
        Try
            ' With no selection this throws, and the handler reports "Select a file" because
            ' fileName is still empty.
            fileName = lstSSS.SelectedItem.ToString()
            Dim lines() As String = System.IO.File.ReadAllLines(System.Windows.Forms.Application.StartupPath & "\lib\" & fileName)
            For Each line As String In lines
                ' The key is the text before the first "=" and the value is the text between the
                ' first and second "=", so "user=a=b" gives "a"; a later line with the same key
                ' overwrites an earlier one.
                Dim key As String = line.Split("=")(0)
                Select Case key
                    Case "dsn"
                        txtDSN.Text = line.Split("=")(1)
                    Case "dbmachinename"
                        txtServer.Text = line.Split("=")(1)
                    Case "database"
                        txtDB.Text = line.Split("=")(1)
                    Case "user"
                        txtUser.Text = line.Split("=")(1)
                End Select
            Next
            ' Clears the password and the grid so that a new selection must be completed and
            ' checked again before correcting.
            txtPwd.Text = ""
            gridResult.DataSource = Nothing

        Catch ex As Exception
            If fileName.Length = 0 Then
                MessageBox.Show("Select a file from the list")
            Else
                MessageBox.Show(ex.Message)
            End If



        End Try


    End Sub

    Private Sub lstSSS_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstSSS.SelectedIndexChanged

    End Sub

    Private Sub btnCorrect_Click(sender As System.Object, e As System.EventArgs) Handles btnCorrect.Click
        CheckandRunCorrection()
    End Sub

    Private Sub CheckandRunCorrection()

        Try

            'execute all the duplicate records
            Dim returnSet As DataSet = GetDuplicateRecordsInDataSet()
            ' Nothing means the connection failed, and ConnectToDatabase has already shown the
            ' reason.
            If returnSet Is Nothing Then
                Return
            End If
            If returnSet.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("No Duplicates found")
                Return
            End If
            Dim queries As New Collection
            Dim deleteQ, insertQ As String
            For Each row As DataRow In returnSet.Tables(0).Rows
                Dim orno As String = row("orno")
                ' orno is quoted as text with single quotes doubled, while acln and asln go into
                ' the SQL unquoted, as numbers.
                orno = Replace(orno, "'", "''")
                Dim acln, asln As String
                acln = row("acln")
                asln = row("asln")
                'add delete query
                deleteQ = "DELETE FROM TSSOC206 " & _
                "WHERE orno = '" & orno & "' and " & _
                "acln =" & acln & " and " & _
                "asln =" & asln & ";"

                ' Only the first row this query returns is kept; the delete removes every row with
                ' the key, including that one, before it is reinserted.
                Dim oneOfDuplicateRecord As String = "SELECT * FROM TSSOC206 " & _
                    "WHERE orno = '" & orno & "' and " & _
                    "acln =" & acln & " and " & _
                    "asln =" & asln
                Dim command As OdbcCommand = connection.CreateCommand
                command.CommandText = oneOfDuplicateRecord
                Using reader As OdbcDataReader = command.ExecuteReader
                If reader.Read() Then

                    insertQ = "INSERT INTO tssoc206 " & _
                        "(orno,asln,acln,emno,dltm,actm,rjtm,pstm,pftm,astm,aftm,jctm,ltct,upd_flag,atyn) " & _
                        "VALUES ("
                    ' For a row with orno O'1, asln 2 and acln 3, the values start 'O''1',2,3.
                    ' upd_flag is always written as 0, and atyn becomes 0 only when its text is
                    ' "False", otherwise 1.
                    insertQ = insertQ + "'" + Replace(reader("orno").ToString(), "'", "''") + "'," + reader("asln").ToString() + "," + reader("acln").ToString() + ", '" + Replace(reader("emno").ToString(), "'", "''") + "' ," +
                   DateOrNull(reader("dltm")) + " , " + DateOrNull(reader("actm")) + " ," + DateOrNull(reader("rjtm")) +
                   "," + DateOrNull(reader("pstm")) + " , " + DateOrNull(reader("pftm")) +
                   "," + DateOrNull(reader("astm")) +
                   "," + DateOrNull(reader("aftm")) + "," + DateOrNull(reader("jctm")) +
                   "," + DateOrNull(reader("ltct")) + " , 0," + IIf(reader("atyn").ToString() = "False", "0", "1") + ");"

                    ' Sending the delete and insert as one BEGIN ... END command keeps each key's
                    ' pair in a single batch.
                    queries.Add("BEGIN" & Environment.NewLine & deleteQ & Environment.NewLine & insertQ & Environment.NewLine & "END")

                End If
                End Using

            Next
            ' Runs only after every key's batch has been built; the first failing batch stops the
            ' loop, and its exception is shown by the handler below.
            executeSqlQueries(queries)
            MessageBox.Show("Correction competed successfully")
            gridResult.DataSource = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try



    End Sub
    ''' <summary>
    ''' Turns DBNull into the literal NULL. Any other value is converted with CDate and quoted in
    ''' the invariant yyyy-MM-dd HH:mm:ss form, using a 24-hour clock.
    ''' </summary>
    Private Function DateOrNull(item) As String
        If IsDBNull(item) Then
            Return "NULL"
        Else
            Return "'" & CDate(item).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
        End If
    End Function
    ''' <summary>
    ''' Closes any earlier connection first. Only the DSN, user and password boxes go into the
    ''' connection string; the server and database boxes are not used here.
    ''' </summary>
    Private Function ConnectToDatabase() As Boolean
        Dim connected As Boolean = True
        Try
            If connection IsNot Nothing Then connection.Close()
            connection = New OdbcConnection
            connection.ConnectionString = "DSN=" & txtDSN.Text & ";UID=" & txtUser.Text & ";PWD=" & txtPwd.Text & ";"
            connection.Open()

        Catch ex As Exception
            MessageBox.Show("Please check in connect details are correct. Connection failed: " & ex.Message)
            connection = Nothing
            connected = False
        End Try
        Return connected
    End Function

    ''' <summary>
    ''' Correct is enabled only after a check has found at least one duplicate key.
    ''' </summary>
    Private Sub btnCheck_Click(sender As System.Object, e As System.EventArgs) Handles btnCheck.Click

        Try
            Dim returnSet As DataSet = GetDuplicateRecordsInDataSet()
            If returnSet Is Nothing Then
                Return
            End If
            If returnSet.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("No Duplicates were found.")
                btnCorrect.Enabled = False
                Return
            End If
            gridResult.DataSource = returnSet.Tables(0)
            btnCorrect.Enabled = True

        Catch ex As Exception
            MessageBox.Show("Error Occured: " & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Returns Nothing if the connection fails; otherwise table 0 holds one row for each orno, acln
    ''' and asln combination that occurs more than once.
    ''' </summary>
    Private Function GetDuplicateRecordsInDataSet() As DataSet
        Dim returnedSet As DataSet = Nothing
        If ConnectToDatabase() Then


            Dim duplicateKeysQuery As String = "select orno, acln, asln from tssoc206 group by orno, acln, asln having count(*) > 1"
            Dim command As OdbcCommand = connection.CreateCommand
            command.CommandText = duplicateKeysQuery
            Dim dataAdapter As OdbcDataAdapter = New OdbcDataAdapter(command)
            returnedSet = New DataSet
            dataAdapter.Fill(returnedSet)
            dataAdapter.Dispose()


        End If
        Return returnedSet
    End Function
    ''' <summary>
    ''' currentQ holds the batch being run, so the rethrown message names the failing batch and
    ''' keeps the original exception as the inner one.
    ''' </summary>
    Private Sub executeSqlQueries(queries As Collection)
        Dim currentQ As String = ""
        Try
            For Each q As String In queries
                currentQ = q
                Dim command As OdbcCommand = connection.CreateCommand
                command.CommandText = q
                command.ExecuteNonQuery()
            Next

        Catch ex As Exception
            Throw New Exception("Critical error...correction failed: " & ex.Message & " at executing:" & currentQ, ex)

        End Try

    End Sub

End Class
