''' <summary>
''' Loads every CSV file found in the device master-list folder into the SQL CE table named after
''' that file, then closes the form with OK. Form load only starts a timer; its first tick disables
''' the timer and calls SyncData once per file. SyncData empties the table, reads the file into
''' memory, and inserts the data rows through an updatable table-direct result set inside one
''' transaction. The file is deleted only after a successful commit. The progress bar and labels are
''' shared by both methods and repainted with DoEvents because all work runs on the UI thread.
''' </summary>
Public Class frmSync

    Private Sub SyncData(ByVal strFilePath As String)
        Cursor.Current = Cursors.Default

        Dim objFileinfo As System.IO.FileInfo
        objFileinfo = New System.IO.FileInfo(strFilePath)

        ' Strips the extension from the file name to get the table name, so "Items.csv" targets
        ' table "Items".
        Dim strTableName As String = objFileinfo.Name.Replace(objFileinfo.Extension, "")
        Dim insertTransaction As System.Data.SqlServerCe.SqlCeTransaction

        'Clear the table
        mdlSQLCE.ClearMobileTable(strTableName)

        ' The table is already cleared at this point, so if reading or inserting fails below, the
        ' table stays empty until a later sync.
        ProgressBar1.Value = 0
        lblPercentage.Text = "0%"
        lblTitle.Text = "Syncing " & strTableName & ". Please wait..."
        Application.DoEvents()

        Try
            'Then create an insert statement for each line in the csv file
            Using SReader As New IO.StreamReader(strFilePath)
                Dim sName As New System.Text.StringBuilder
                Dim sBuff As String
                sBuff = ""
                Cursor.Current = Cursors.WaitCursor
                Do Until SReader.EndOfStream
                    sName.Append(SReader.ReadLine()).Append(vbCrLf)
                Loop
                Cursor.Current = Cursors.Default
                SReader.Dispose()
                SReader.Close()

                sBuff = sName.ToString()
                ' Each line is ended with CrLf, so splitting on Cr leaves a leading Lf on
                ' every later row and one trailing element; the Trim calls below remove those.
                Dim arrRows() As String = sBuff.Split(ControlChars.Cr)

                ' The count includes the header and the trailing empty element: a header plus
                ' three data lines gives 5.
                Dim inputRows As Integer = arrRows.Length

                ' A file with no lines splits into one empty element, so nothing is inserted, but
                ' the file is still deleted.
                If inputRows > 1 Then
                    'Get a write connection
                    Try
                        Using writeConn As New System.Data.SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                            writeConn.Open()
                            Dim oCmd As System.Data.SqlServerCe.SqlCeCommand = writeConn.CreateCommand()
                            ' All rows go into a single transaction, so either the whole file is
                            ' committed or none of it is.
                            insertTransaction = writeConn.BeginTransaction(IsolationLevel.ReadCommitted)
                            oCmd.Connection = writeConn
                            ' TableDirect opens the table by name without SQL, and the updatable
                            ' result set allows CreateRecord and Insert.
                            oCmd.CommandType = CommandType.TableDirect
                            oCmd.CommandText = strTableName
                            oCmd.Transaction = insertTransaction

                            Using orstData As System.Data.SqlServerCe.SqlCeResultSet = oCmd.ExecuteResultSet(System.Data.SqlServerCe.ResultSetOptions.Updatable)
                                Dim m As Integer
                                Dim strRow As String
                                Dim intColumnCount As Integer
                                Dim orstDataInsert As System.Data.SqlServerCe.SqlCeUpdatableRecord
                                Dim arrColumns() As String
                                Dim i As Integer
                                'The first row (0) is a header row. Don't save it in the database!
                                For m = 1 To inputRows - 1
                                    strRow = arrRows(m)
                                    If strRow.Trim().Length > 0 Then
                                        ' Splitting on the quote-comma-quote sequence keeps commas
                                        ' that fall inside quoted fields; "A","B,C" gives A and
                                        ' B,C once quotes are removed. Fields map to table columns
                                        ' by position, so CSV column order must match the table.
                                        arrColumns = System.Text.RegularExpressions.Regex.Split(strRow, """,""")
                                        intColumnCount = arrColumns.Length
                                        orstDataInsert = orstData.CreateRecord()
                                        For i = 0 To intColumnCount - 1
                                            ' Trim also removes the leading Lf left by the Cr
                                            ' split.
                                            orstDataInsert.SetValue(i, arrColumns(i).Replace("""", "").Trim())
                                        Next
                                        'Resultset add
                                        orstData.Insert(orstDataInsert)
                                        'Update the progress bars
                                        ProgressBar1.Value = Convert.ToInt32(m * (100 / inputRows))
                                        lblPercentage.Text = ProgressBar1.Value.ToString & "%"
                                        Application.DoEvents()
                                    End If
                                Next
                            End Using
                            Try
                                insertTransaction.Commit()
                            Catch ex As Exception
                                Try
                                    insertTransaction.Rollback()
                                Catch ex2 As Exception

                                End Try
                                ' Rethrowing reaches the catch below, which shows the message and
                                ' exits before the file is deleted.
                                Throw
                            End Try
                            'Close the connection when done!
                            writeConn.Close()
                        End Using
                    Catch ex As Exception
                        'not going to throw a new exception on this!
                        MessageBox.Show(ex.Message)
                        ' The file is kept, so the next sync loads the table again.
                        Exit Sub
                    End Try
                End If
            End Using

            'Delete the file.
            clsMethods.DeleteFile(strFilePath)


        Catch ex As Exception
            ' Also catches read errors and DeleteFile failures, after which SyncData returns
            ' normally.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmSync_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting the timer here lets the form paint before syncing begins.
        tmrSync.Enabled = True
    End Sub

    Private Sub tmrSync_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSync.Tick
        Try

            ' Disabling the timer first makes the tick run the sync only once.
            tmrSync.Enabled = False

            'Loop through the csv files in device sync folder.
            If System.IO.Directory.Exists(g_strDeviceMasterListDir) Then
                Dim strFiles() As String
                strFiles = System.IO.Directory.GetFiles(g_strDeviceMasterListDir, "*.csv")
                Dim intFiles As Integer = strFiles.Length
                If intFiles > 0 Then
                    Dim intCounter As Integer
                    For intCounter = 0 To intFiles - 1
                        ' Each file is handled on its own; SyncData catches its own errors, so a
                        ' failed file does not stop the rest.
                        SyncData(strFiles(intCounter))
                    Next
                End If

            End If

            lblTitle.Text = "Sync Completed!"
            ProgressBar1.Value = 100
            lblPercentage.Text = "100%"
            Application.DoEvents()
            ' Keeps the completion message on screen for two seconds.
            System.Threading.Thread.Sleep(2000)
            Application.DoEvents()
            Try
                ' Removes the directory that signals a pending sync; any error is ignored.
                System.IO.Directory.Delete(g_strDeviceIndicateSyncDir)
            Catch ex As Exception

            End Try
            ' Setting DialogResult closes the dialog; the catch below also returns OK.
            DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            DialogResult = Windows.Forms.DialogResult.OK
        End Try
    End Sub
End Class
