''' <summary>
''' Copies every base table of the database reached through DBConn into an XML data file and a
''' schema file in a per-date folder under DestPath, and loads such a folder back into the database.
''' BackUp opens the connection, fills the shared DBDataSet one table at a time, closes the
''' connection and writes both files. restore reads the files for a chosen date into DBNewDS, merges
''' them into DBDataSet and calls Update once per database table. DestPath must be set before either
''' call, and the shared adapter, datasets and Dir mean calls must not overlap. CompressFile and
''' DecompressFile are separate GZip helpers that neither backup nor restore calls.
''' </summary>
Module Backup_Restore
    ''' <summary>
    ''' Shared by TableBackup and restore; its SelectCommand is replaced for each table before each
    ''' Fill or Update.
    ''' </summary>
    Private DBDataAdapter As New System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Holds one DataTable per database table, named after it; cleared at the start of each backup
    ''' and restore.
    ''' </summary>
    Private DBDataSet As New DataSet
    ''' <summary>
    ''' Reset in restore so the tables come only from the schema file that is read next.
    ''' </summary>
    Private DBNewDS As New DataSet
    Private DBCommandBuilder As OleDb.OleDbCommandBuilder
    Private ConnString As String
    Private Encryption As Boolean
    Private src As String
    Private Dest As String
    Private Dir As String

    Public Property SourcePath() As String
        Set(ByVal Value As String)
            src = Value
        End Set
        Get
            Return src
        End Get
    End Property

    Public Property DestPath() As String
        Set(ByVal Value As String)
            Dest = Value
        End Set
        Get
            Return Dest
        End Get
    End Property

    ''' <summary>
    ''' ConOpen must run first because TableBackup queries DBConn; TableBackup closes the connection
    ''' itself.
    ''' </summary>
    Public Sub BackUp(Optional ByVal Encrypt As Boolean = False)

        'Backups the tables of the database
        Encryption = Encrypt
        ConOpen()
        TableBackup()

    End Sub

    Private Sub TableBackup()
        Dim tableName As String
        ' If Dest is missing, the connection is closed and nothing is read or written.
        If Not IO.Directory.Exists(Dest) Then
            MessageBox.Show("Destination Not Reachable")
            conClose()
            Exit Sub
        End If
        ' For day 5 and month 3 this gives Dest\Backup\05-03- followed by the four-digit year, so
        ' a second backup on the same day overwrites the same files.
        Dir = Dest & "\Backup\" & Format(Now.Day, "00") & "-" & Format(Now.Month, "00") & "-" & Now.Year
        If Not IO.Directory.Exists(Dir) Then
            IO.Directory.CreateDirectory(Dir)
        End If
        Dim tablesTable As New DataTable

        ' The fourth restriction filters on table type, so only base tables are listed; the
        ' TABLE_TYPE check below applies the same filter again.
        tablesTable = DBConn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

        DBDataSet.Clear()
        Dim row As DataRow
        For Each row In tablesTable.Rows
            If row("TABLE_TYPE") = "TABLE" Then
                ' Lets the UI handle messages between tables during a long backup.
                Application.DoEvents()
                tableName = CStr(row("TABLE_NAME"))
                ' The brackets let table names containing spaces or reserved words be queried.
                Dim sqlComm As String = "Select * from [" & tableName & "]"
                DBDataAdapter.SelectCommand = New OleDb.OleDbCommand(sqlComm, DBConn)
                DBCommandBuilder = New OleDb.OleDbCommandBuilder(DBDataAdapter)
                Try
                    ' If one table fails to fill, its message is shown and the loop goes on, so
                    ' the backup can lack that table.
                    DBDataAdapter.Fill(DBDataSet, tableName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    DBCommandBuilder.Dispose()
                    DBDataAdapter.Dispose()
                End Try
            End If
        Next
        ' Closed before writing because the files are built only from the in-memory DataSet.
        conClose()



        Try

            DBDataSet.WriteXml(Dir & "\ZENLETRA_BackUp.hxml")
            Application.DoEvents()
            ' The schema is saved separately so restore can rebuild column types before loading
            ' the rows.
            DBDataSet.WriteXmlSchema(Dir & "\ZENLETRA_BackUp.hxsd")
            MessageBox.Show("Create backup complete successfully", Application.CompanyName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds DBDataSet from the files saved for the given date and pushes each table's pending
    ''' changes to the database table of the same name.
    ''' </summary>
    Public Sub restore(ByVal dat As Date, Optional ByVal Encrypt As Boolean = False, Optional ByVal key As String = "")
        Dim tableName As String
        Try
            ' The folder that BackUp writes for that date: day-month-year, padded as in TableBackup.
            Dir = Dest & "\Backup\" & Format(dat.Day, "00") & "-" & Format(dat.Month, "00") & "-" & dat.Year
            DBNewDS.Reset()
            ' Reading the schema before the data lets ReadXml fill typed columns; a missing or
            ' unreadable file shows a message and exits before any connection is opened.
            DBNewDS.ReadXmlSchema(Dir + "/ZENLETRA_BackUp.hxsd")
            DBNewDS.ReadXml(Dir + "/ZENLETRA_BackUp.hxml")
        Catch ex As Exception
            MessageBox.Show("No Restore folder on " & dat & " in your " & Dest & " Folder")
            Exit Sub
        End Try

        ConOpen()

        Dim tablesTable As New DataTable

        tablesTable = DBConn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})


        DBDataSet.Clear()
        ' Copies the loaded tables into the just-cleared DBDataSet, matching tables by name.
        DBDataSet.Merge(DBNewDS, True)
        Dim row As DataRow
        For Each row In tablesTable.Rows
            If row("TABLE_TYPE") = "TABLE" Then
                tableName = CStr(row("TABLE_NAME"))
                Dim sqlComm As String = "Select * from [" & tableName & "]"
                DBDataAdapter.SelectCommand = New OleDb.OleDbCommand(sqlComm, DBConn)
                Try
                    ' The builder supplies the insert, update and delete commands that Update
                    ' needs, derived from the select on the same table.
                    Dim DBCommandBuilder As New OleDb.OleDbCommandBuilder(DBDataAdapter)
                    DBDataAdapter.Update(DBDataSet, tableName)
                Catch ex As Exception
                    ' A failing table is reported by name and the loop moves on to the next table.
                    MessageBox.Show(ex.Message & ".source=" & ex.Source & "in table" & tableName)
                Finally
                    DBDataAdapter.Dispose()
                End Try
            End If
        Next
        conClose()
    End Sub

    ''' <summary>
    ''' Reads the whole source into memory and writes it as a single GZip stream to the destination;
    ''' throws FileNotFoundException before opening anything if the source is missing.
    ''' </summary>
    Public Sub CompressFile(ByVal sourceFile As String, ByVal destinationFile As String)
        ' make sure the source file is there
        If System.IO.File.Exists(sourceFile) = False Then Throw New System.IO.FileNotFoundException()

        Dim bytBuffer As [Byte]() = Nothing
        Dim SourceStream As System.IO.FileStream = Nothing
        Dim TargetStream As System.IO.FileStream = Nothing
        Dim CompressionStream As System.IO.Compression.GZipStream = Nothing

        Try
            ' read the bytes from the source file into a byte array
            SourceStream = New System.IO.FileStream(sourceFile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)

            ' read the source file into a byte array
            ReDim bytBuffer(SourceStream.Length)
            ' The count actually read is what gets compressed below.
            Dim intBytesRead As Int32 = SourceStream.Read(bytBuffer, 0, bytBuffer.Length)

            ' open the output file
            TargetStream = New System.IO.FileStream(destinationFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            ' leaveOpen is True, so TargetStream still needs its own Close in the Finally block.
            CompressionStream = New System.IO.Compression.GZipStream(TargetStream, System.IO.Compression.CompressionMode.Compress, True)

            ' compress the bytes
            CompressionStream.Write(bytBuffer, 0, intBytesRead)
        Catch excError As ApplicationException
            MessageBox.Show(excError.Message, "An Error occured during compression", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' close the file streams
            If Not (SourceStream Is Nothing) Then SourceStream.Close()
            ' Closed before TargetStream so the GZip trailer is flushed into the file before the
            ' file is closed.
            If Not (CompressionStream Is Nothing) Then CompressionStream.Close()
            If Not (TargetStream Is Nothing) Then TargetStream.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the output buffer from the GZip trailer, then decompresses in 100-byte chunks until
    ''' Read returns 0.
    ''' </summary>
    Public Sub DecompressFile(ByVal sourceFile As String, ByVal destinationFile As String)
        ' make sure the source file is there
        If System.IO.File.Exists(sourceFile) = False Then Throw New System.IO.FileNotFoundException()

        Dim SourceStream As System.IO.FileStream = Nothing
        Dim TargetStream As System.IO.FileStream = Nothing
        Dim DeCompressionStream As System.IO.Compression.GZipStream = Nothing

        ' create a byte array to find the last 4 bytes
        Dim bytBuffer As Byte() = Nothing

        Try
            ' Read the compressed buffer
            SourceStream = New IO.FileStream(sourceFile, IO.FileMode.Open)

            ' create the decompression stream
            DeCompressionStream = New IO.Compression.GZipStream(SourceStream, IO.Compression.CompressionMode.Decompress, True)

            ' Now get the last 4 bytes from the stream which has the original size of the file
            'we use the filestream to get the file length instead of the decompressionstream
            ReDim bytBuffer(4)

            ' GZip stores the uncompressed length modulo 2^32 in its last four bytes,
            ' little-endian; a 1000-byte original ends with E8 03 00 00, which ToInt32 turns back
            ' into 1000 on a little-endian machine.
            Dim intStart As Int32 = CInt(SourceStream.Length) - 4

            SourceStream.Position = intStart
            SourceStream.Read(bytBuffer, 0, 4)
            ' Rewound so decompression starts at the GZip header, not at the trailer.
            SourceStream.Position = 0
            Dim intLength As Int32 = BitConverter.ToInt32(bytBuffer, 0)

            ' create a buffer to hold the uncompressed file size
            Dim bytDecompressed(intLength + 100) As Byte

            ' now loop through and decompress the file
            Dim intOffset As Int32 = 0
            Dim intTotalBytesRead As Int32 = 0
            Do
                ' read the next chunk of bytes
                Dim intBytesRead As Int32 = DeCompressionStream.Read(bytDecompressed, intOffset, 100)

                ' A zero read marks the end of the compressed data.
                If intBytesRead = 0 Then Exit Do

                intOffset += intBytesRead
                intTotalBytesRead += intBytesRead
            Loop

            ' write out the decompressed file
            TargetStream = New IO.FileStream(destinationFile, IO.FileMode.Create)
            ' Only the bytes actually decompressed are written, not the padding at the end of the
            ' buffer.
            TargetStream.Write(bytDecompressed, 0, intTotalBytesRead)
            TargetStream.Flush()

        Catch excError As ApplicationException
            MessageBox.Show(excError.Message, "An Error occured during compression", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' close open streams
            If Not (SourceStream Is Nothing) Then SourceStream.Close()
            ' The decompression stream was opened with leaveOpen True, so SourceStream is closed
            ' separately here.
            If Not (DeCompressionStream Is Nothing) Then DeCompressionStream.Close()
            If Not (TargetStream Is Nothing) Then TargetStream.Close()
        End Try
    End Sub

End Module
