' Holds state shared across the program: one statoProgramma value SP, whose dataFilesPath sets
' where the log goes, plus fixed sizes and addresses and arrays for production lists, extension
' quotes, control bits and alarm bits. LogString writes timestamped lines to a log file that is
' kept small. The database helpers open an ACE OLE DB connection, insert a dataReport row and read
' back its new identity; the caller closes the connection with closeOleDbConnection. FS detects a
' rising edge on a boolean, and BoolArrayToUshort packs flags into a word.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing

Module Globals
    Public Enum statoMacchina
        stmManuale
        stmAutomatico
        stmAllarme
    End Enum
    ''' <summary>
    ''' Writes the date, the short time and the text as one line in System.log under
    ''' SP.dataFilesPath. Passing append False replaces the file. Any exception, such as a missing
    ''' folder, is swallowed, so logging never stops the caller.
    ''' </summary>
    Public Sub LogString(getData As String, Optional append As Boolean = True)
        Try
            Const TEXTFILE As String = "System"
            Dim fullPath As String
            Dim dataToWrite As String
            Dim fileInfo As FileInfo
            fullPath = SP.dataFilesPath & "\" & TEXTFILE & ".log"
            dataToWrite = String.Format("{0:d} {0:t} ", DateTime.Now) & getData & vbNewLine
            fileInfo = New FileInfo(fullPath)
            If My.Computer.FileSystem.FileExists(fullPath) Then
                ' Once the file is over 131072 bytes (1024 * 128), it is deleted before the write,
                ' so the log starts again with this line.
                If fileInfo.Length > 1024 * 128 Then
                    My.Computer.FileSystem.DeleteFile(fullPath)
                End If
            End If
            My.Computer.FileSystem.WriteAllText(fullPath, dataToWrite, append, System.Text.Encoding.Default)
        Catch ex As Exception

        End Try
    End Sub
    ' Strutture varie
    Structure statoProgramma
        Dim PCSviluppo As Boolean
        Dim INIFileName As String
        Dim ALRFIleName As String
        Dim col() As String
        Dim iniz() As Long
        Dim fin() As Long
        Dim dataFilesPath As String
        Dim reportFilePath As String
        Dim runMode As String
        Dim fileNames() As String
        Dim indiceFilesArchivio As Long
        Dim tipoFilesArchivio() As String
        Dim codiceMacchina As Long
        Dim rawDataCol() As String
        Dim rawDataRow() As Long
        Dim options() As Boolean
        Dim statoImpianto As statoMacchina
        Dim globalMessage As String
        Dim tipoFilesListaArchivi As String
    End Structure
    ' Variabili Globali
    Public SP As statoProgramma
    Public Const MAXLINGUE As Integer = 10
    Public Const MAXFOLDERS As Integer = 6
    Public Const PRODUCTIONLISTROWS As Integer = 20
    Public Const EXTENSIONQUOTES As Integer = 11
    Public Const PRODUCTIONLISTADDRESS As Integer = 9999
    Public Const EXSTENSIONQUOTESADDRESS As Integer = 10049
    Public Const AXISQUOTESADDRESS As Integer = 10069
    Public Const CONTROLBITSADDRESS As Integer = 0
    Public Const CONTROLBITSNUMBER As Integer = 45
    Public Const ALARMADDRESS As Integer = 12
    Public Const ALARMNUMBER As Integer = 4
    Public ALARMS As New alrAlarmSystem
    Public Const CYCLEEXECUTIONBIT As Integer = 41
    Public gmSMALLProductionList() As UShort
    Public gmLARGEProductionList() As UShort
    Public gmORIZONTALAxisPos As UShort  'All Asse Orrizontale
    Public gmVERTICALAxisPos As UShort   'All asse Verticale
    Public gmSMALLExtensionQuotes() As UShort
    Public gmLARGEExtensionQuotes() As UShort
    Public gmControlBits() As Boolean
    Public gmAlarmBits() As Boolean

    ''' <summary>
    ''' Returns True only on the call where M goes from False to True, and F keeps the state between
    ''' calls. For example, with M True and F False the result is True and F becomes True. With M
    ''' True and F True the result is False. With M False, F is reset, so the next True gives an
    ''' edge again.
    ''' </summary>
    Public Function FS(ByRef M As Boolean, ByRef F As Boolean) As Boolean
        ' Funzione per FrontesoSalita
        If M And (M <> F) Then
            F = True
            FS = True
        Else
            FS = False
        End If
        If Not M Then
            F = False
        End If
    End Function
    ''' <summary>
    ''' The connection comes back already open and is not closed here. Mode=Share Deny None lets
    ''' other processes open the same database file.
    ''' </summary>
    Public Function openOleDbConnection(dbName As String) As OleDbConnection
        Dim r As New OleDbConnection
        Dim par1 As String
        Dim par2 As String
        Dim csString As String
        par1 = "Provider=Microsoft.ace.OLEDB.12.0;Data Source="
        par2 = ";Persist Security Info=False;Mode=Share Deny None"
        csString = par1 & dbName & par2
        r.ConnectionString = csString
        r.Open()
        Return (r)
    End Function
    ''' <summary>
    ''' Each value is put into the SQL text as a quoted literal. The result is the new row's
    ''' identity converted to Integer, or 0 if anything throws.
    ''' </summary>
    Public Function aggiornaTabellaDataReport(cn As OleDbConnection, data As Date, tipo As UShort, qtaAsseOrizz As UShort, qtaAsseVert As UShort)
        Try
            Dim insertQuery As String
            insertQuery = "Insert into dataReport ([TimeCol], [Tipo], [QuotaAsseOrizzontale], [QuotaAsseVerticale]) values ('" _
               & data & "','" _
               & tipo & "','" _
               & qtaAsseOrizz & "','" _
               & qtaAsseVert & "')"
            Return CInt(addNewRecordCommessa(cn, insertQuery))
        Catch ex As Exception
            Return (0)
        End Try
    End Function
    Public Function addNewRecordCommessa(cn As OleDbConnection, queryStr As String) As Long
        Dim cmd As New OleDbCommand(queryStr, cn)
        cmd.ExecuteNonQuery()
        ' The same command, still on the same connection, then reads @@Identity. This returns the
        ' autonumber of the row just inserted.
        cmd.CommandText = "Select @@Identity"
        addNewRecordCommessa = cmd.ExecuteScalar()
        cmd.Dispose()
    End Function
    Public Sub closeOleDbConnection(cn As OleDbConnection)
        cn.Close()
    End Sub
 
    Public Function BoolArrayToUshort(bits() As Boolean) As UShort
        Dim i As Integer
        BoolArrayToUshort = 0
        ' An array longer than 16 gives 0, because a UShort holds only 16 bits.
        If bits.Length > 16 Then Exit Function
        ' Element i sets bit i. For example, {True, False, True} gives 1 + 4 = 5. An empty array
        ' gives 0.
        For i = 0 To bits.Length - 1
            If bits(i) Then
                BoolArrayToUshort = BoolArrayToUshort Or (2 ^ i)
            End If
        Next i
    End Function

End Module
