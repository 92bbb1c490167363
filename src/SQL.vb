Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms

Imports Microsoft.Win32



''' <summary>
''' Holds one shared SqlConnection, one shared SqlCommand and the last SqlDataReader, so every
''' method on an instance works against the same connection. Connection settings come from the
''' registry, from GlobalSQLSettings, or from the program's settings. Every failure is reported in one of two
''' ways: when NonInteractive is False a MessageBox is shown, and when it is True the message goes to
''' ProGoldEventLogs instead.
''' </summary>
<System.Diagnostics.DebuggerNonUserCode()> Public Class SQL

    ' -------------------------
    ' SQL connection and reading
    '--------------------------
    Dim conn As SqlClient.SqlConnection = New SqlClient.SqlConnection
    ''' <summary>
    ''' Last reader produced by PopulateReader, exposed through SqlReader. Each call overwrites it
    ''' without closing the previous reader, and a failed call leaves the older reader in place.
    ''' </summary>
    Dim rst As SqlClient.SqlDataReader
    ''' <summary>
    ''' Shared command reused by PopulateReader, Execute and InsertImage. Only InsertImage clears
    ''' and fills its Parameters collection; the text-command methods leave that collection as they
    ''' find it.
    ''' </summary>
    Dim comm As SqlClient.SqlCommand = New SqlClient.SqlCommand
    ''' <summary>
    ''' Only par1 to par3 are ever reassigned, in InsertImage. StoreBatch and StoreError declare
    ''' locals with the same names, which hide these fields inside those methods.
    ''' </summary>
    Dim par1 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par2 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par3 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par4 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par5 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par6 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par7 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par8 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par9 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par10 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par11 As SqlClient.SqlParameter = New SqlClient.SqlParameter
    Dim par12 As SqlClient.SqlParameter = New SqlClient.SqlParameter

    ''' <summary>
    ''' Filled by SetCompanyValues from the Preferences table after OpenPGConnection opens. It keeps
    ''' its previous value when no row is read.
    ''' </summary>
    Public sCompanyName As String = "" ' holds the current company name
    ''' <summary>
    ''' Set to a fixed name only when SetCompanyValues reads a Preferences row.
    ''' </summary>
    Public sSoftwareName As String = "" ' holds the registered soft name
    ''' <summary>
    ''' These four values feed PopulateConnStr. A user ID of "*" switches both connection strings to
    ''' Windows integrated security, and the password is then ignored.
    ''' </summary>
    Private sUserID As String = ""
    Private sServer As String = ""
    Private sPassword As String = ""
    Private sDatabase As String = ""
    ''' <summary>
    ''' Text run by the parameterless PopulateReader and Execute. The overloads that take SQL
    ''' overwrite it, and InsertImage leaves its stored procedure name here, so SqlString reads back
    ''' whatever ran last.
    ''' </summary>
    Private sSqlString As String = ""
    Private sUDLFilePath As String
    Private sqlConnectionString As String = ""
    Private sqlADOConnectionString As String = ""
    ''' <summary>
    ''' False shows a MessageBox on error; True writes to the event log instead.
    ''' </summary>
    Private NonInteractive As Boolean = False

    ''' <summary>
    ''' Leaves the connection string empty until a settings method or a property setter builds one.
    ''' OpenConnection called before then fails and takes the error path.
    ''' </summary>
    Public Sub New(Optional ByVal bNonInteractive As Boolean = False)
        MyBase.New()
        NonInteractive = bNonInteractive
    End Sub

    ''' <summary>
    ''' Builds both connection strings at once, so OpenConnection can be called straight away.
    ''' </summary>
    Public Sub New(ByVal Server As String, ByVal UserID As String, ByVal Password As String, ByVal Database As String, Optional ByVal bNonInteractive As Boolean = False)
        MyBase.New()
        sServer = Server
        sUserID = UserID
        sPassword = Password
        sDatabase = Database
        NonInteractive = bNonInteractive
        PopulateConnStr()
    End Sub


    Public ReadOnly Property SQLConnStr() As String
        Get
            Return sqlConnectionString
        End Get
    End Property

    ''' <summary>
    ''' OLE DB form of the same settings for callers that need one; conn is never opened with it.
    ''' </summary>
    Public ReadOnly Property ADOConnStr() As String
        Get
            Return sqlADOConnectionString
        End Get
    End Property


    ''' <summary>
    ''' Exposes the shared connection itself. Any caller that closes it or changes it affects every
    ''' method of this instance.
    ''' </summary>
    Public ReadOnly Property SqlConn() As SqlClient.SqlConnection
        Get
            Return conn
        End Get
    End Property

    ''' <summary>
    ''' Returns the last reader created, which may already be closed (SetCompanyValues closes its
    ''' own). Before any successful query it is Nothing.
    ''' </summary>
    Public ReadOnly Property SqlReader() As SqlClient.SqlDataReader
        Get
            Return rst
        End Get
    End Property

    Public Property Database() As String
        Get
            Return sDatabase
        End Get
        Set(ByVal Value As String)
            sDatabase = Value
            ' Each setter rebuilds the strings and reassigns conn.ConnectionString. SqlConnection
            ' throws if that happens while it is open, so change these properties only while the
            ' connection is closed.
            PopulateConnStr()
        End Set
    End Property

    Public Property Server() As String
        Get
            Return sServer
        End Get
        Set(ByVal Value As String)
            sServer = Value
            PopulateConnStr()
        End Set
    End Property

    Public Property Password() As String
        Get
            Return sPassword
        End Get
        Set(ByVal Value As String)
            sPassword = Value
            PopulateConnStr()
        End Set
    End Property

    Public Property UserID() As String
        Get
            Return sUserID
        End Get
        Set(ByVal Value As String)
            sUserID = Value
            PopulateConnStr()
        End Set
    End Property

    Public Property SqlString() As String
        Get
            Return sSqlString
        End Get
        Set(ByVal Value As String)
            ' Unlike the credential setters, this does not touch the connection string.
            sSqlString = Value
        End Set
    End Property

    ''' <summary>
    ''' Loads the settings, opens the connection, then reads the company values. It returns False
    ''' when PGConnectionSettings fails (that method has already reported why) or when Open throws.
    ''' The logged message adds server and database but no credentials.
    ''' </summary>
    Public Function OpenPGConnection() As Boolean
        If Not PGConnectionSettings() Then Return False
        Try
            conn.Open()
            ' Runs on the connection that has just been opened. Its own errors are reported
            ' separately and do not change the True result.
            SetCompanyValues()
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to open Pro Gold i2 database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Pro Gold i2 Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to open Pro Gold i2 database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ControlChars.CrLf & "Data Source=" & sServer & ";Initial Catalog=" & sDatabase, EventLogEntryType.Error)
                EVENTS = Nothing
            End If

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the program's settings instead of the registry. It skips SetCompanyValues, so sCompanyName and
    ''' sSoftwareName keep their earlier values.
    ''' </summary>
    Public Function OpenVMLConnection() As Boolean
        If Not VMLConnectionSettings() Then Return False
        Try
            conn.Open()
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to open Pro Gold i2 database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Pro Gold i2 Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to open Pro Gold i2 database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, EventLogEntryType.Error)
                EVENTS = Nothing
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same as OpenVMLConnection, but with a different fixed database.
    ''' </summary>
    Public Function OpenSupportConnection() As Boolean
        If Not SupportConnectionSettings() Then Return False
        Try
            conn.Open()
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to open Pro Gold i2 database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Pro Gold i2 Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to open Pro Gold i2 database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, EventLogEntryType.Error)
                EVENTS = Nothing
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens with whatever connection string is current. Calling it on a connection that is already
    ''' open makes Open throw, which is reported, and the function returns False.
    ''' </summary>
    Public Function OpenConnection() As Boolean
        ' accepts no parameters
        ' returns true if database connection is opened successfully
        Try
            conn.Open()
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to open Pro Gold i2 database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Pro Gold i2 Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to open Pro Gold i2 database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, EventLogEntryType.Error)
                EVENTS = Nothing
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True once closed. Any exception from Close is swallowed and gives False; closing a
    ''' connection that is already closed is harmless.
    ''' </summary>
    Public Function CloseConnection() As Boolean
        ' accepts no parameters
        Try
            conn.Close()
            Return True
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Opens the connection lazily and runs sSqlString as text. The reader stays open and is owned
    ''' by the caller. The connection strings built here set MultipleActiveResultSets, so further
    ''' commands can still run on conn while a reader is open.
    ''' </summary>
    Public Function PopulateReader() As SqlClient.SqlDataReader
        ' accepts no parameters
        ' returns the data reader
        Try    ' open connection if it is closed
            If conn.State <> ConnectionState.Open Then conn.Open()
            comm.Connection = conn
            comm.CommandText = sSqlString
            comm.CommandTimeout = 0  ' wait infinitely for sql query to finish
            comm.CommandType = CommandType.Text
            ' Overwrites the rst field without closing the reader it held before.
            rst = comm.ExecuteReader
            Return rst
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to retrieve data." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Populate Reader Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to retrieve data." & ControlChars.CrLf & ControlChars.CrLf & ex.Message & " : Populate Reader Error", EventLogEntryType.Error)
                EVENTS = Nothing
            End If

            ' Callers must check for Nothing before calling Read.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Stores the SQL in sSqlString first, so the parameterless overloads and SqlString reuse it
    ''' afterwards.
    ''' </summary>
    Public Function PopulateReader(ByVal sSqlStr As String) As SqlClient.SqlDataReader
        ' accepts the sql string
        ' returns the data reader
        Try    ' open connection if it is closed
            If conn.State <> ConnectionState.Open Then conn.Open()
            sSqlString = sSqlStr
            comm.Connection = conn
            comm.CommandText = sSqlString
            comm.CommandTimeout = 0  ' wait infinitely for sql query to finish
            comm.CommandType = CommandType.Text
            rst = comm.ExecuteReader
            Return rst
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to retrieve data." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Populate Reader Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to retrieve data." & ControlChars.CrLf & ControlChars.CrLf & ex.Message & " : Populate Reader Error", EventLogEntryType.Error)
                EVENTS = Nothing
            End If
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows no MessageBox and writes no log. The exception goes back through excpt, which is set
    ''' to Nothing on success, so the caller decides how to report it.
    ''' </summary>
    Public Function PopulateReader(ByVal sSqlStr As String, ByRef excpt As Exception) As SqlClient.SqlDataReader
        ' accepts the sql string
        ' returns the data reader
        Try    ' open connection if it is closed
            If conn.State <> ConnectionState.Open Then conn.Open()
            sSqlString = sSqlStr
            comm.Connection = conn
            comm.CommandText = sSqlString
            comm.CommandTimeout = 0  ' wait infinitely for sql query to finish
            comm.CommandType = CommandType.Text
            rst = comm.ExecuteReader
            excpt = Nothing
            Return rst
        Catch ex As Exception
            excpt = ex
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs sSqlString as a non-query. The affected-row count is discarded; only success or an
    ''' exception decides the result.
    ''' </summary>
    Public Function Execute() As Boolean
        ' accepts no parameters
        ' returns the true or false
        Try    ' open connection if it is closed
            If conn.State <> ConnectionState.Open Then conn.Open()
            comm.Connection = conn
            comm.CommandText = sSqlString
            comm.CommandTimeout = 0  ' wait infinitely for sql query to finish
            comm.CommandType = CommandType.Text
            comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to update databse." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Populate Reader Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to update database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message & " : Populate Reader Error", EventLogEntryType.Error)
                EVENTS = Nothing
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores the SQL in sSqlString, then behaves like the parameterless Execute.
    ''' </summary>
    Public Function Execute(ByVal sSqlStr As String) As Boolean
        ' accepts the sql string
        ' returns the true or false
        Try    ' open connection if it is closed
            If conn.State <> ConnectionState.Open Then conn.Open()
            sSqlString = sSqlStr
            comm.Connection = conn
            comm.CommandText = sSqlString
            comm.CommandTimeout = 0  ' wait infinitely for sql query to finish
            comm.CommandType = CommandType.Text
            comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to update databse." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Populate Reader Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to update database." & ControlChars.CrLf & ControlChars.CrLf & ex.Message & " : Populate Reader Error", EventLogEntryType.Error)
                EVENTS = Nothing
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs without any MessageBox or event-log output. When the command throws it returns False
    ''' and hands the exception back in exError.
    ''' </summary>
    Public Function Execute(ByVal sSqlStr As String, ByRef exError As Exception) As Boolean
        ' accepts the sql string
        ' returns the true or false
        Try    ' open connection if it is closed
            If conn.State <> ConnectionState.Open Then conn.Open()
            sSqlString = sSqlStr
            comm.Connection = conn
            comm.CommandText = sSqlString
            comm.CommandTimeout = 0  ' wait infinitely for sql query to finish
            comm.CommandType = CommandType.Text
            comm.ExecuteNonQuery()
            exError = Nothing
            Return True
        Catch ex As Exception
            exError = ex
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores the image bytes against a GUID and a path through a stored procedure on the shared
    ''' command. The parameters are typed explicitly instead of inferred from their values.
    ''' </summary>
    Public Function InsertImage(ByVal bImageData() As Byte, ByVal sGUID As String, ByVal sPGPath As String) As Boolean
        Try
            If conn.State <> ConnectionState.Open Then conn.Open()
            ' An SqlParameter can belong to only one parameter collection at a time; new objects
            ' are created on every call and then attached after Clear.
            par1 = New SqlParameter("ImageData", SqlDbType.Image)
            ' Sizes are fixed at 50 and 255 characters. SqlClient trims longer string values to
            ' these sizes before sending them.
            par2 = New SqlParameter("GUID", SqlDbType.VarChar, 50)
            par3 = New SqlParameter("PGPath", SqlDbType.VarChar, 255)

            par1.Value = bImageData
            par2.Value = sGUID
            par3.Value = sPGPath
            sSqlString = "Insert_Media_by_GUID"

            comm.Connection = conn
            comm.CommandText = sSqlString
            comm.CommandTimeout = 0  ' wait infinitely for sql query to finish
            comm.CommandType = CommandType.StoredProcedure
            ' Clearing first leaves exactly these three parameters on the shared command for this
            ' call.
            comm.Parameters.Clear()
            comm.Parameters.Add(par1)
            comm.Parameters.Add(par2)
            comm.Parameters.Add(par3)
            comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to insert image." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Populate Reader Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to insert image." & ControlChars.CrLf & ControlChars.CrLf & ex.Message & " : Populate Reader Error", EventLogEntryType.Error)
                EVENTS = Nothing
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses its own SqlCommand, so the shared comm and its parameters are left untouched. The
    ''' parameter types are inferred from the .NET values: Integer becomes Int and String becomes
    ''' NVarChar.
    ''' </summary>
    Public Function StoreBatch(ByVal iBatchID As Integer, ByVal sEntity As String, ByVal sBodyXML As String, ByVal iSubmitCount As Integer) As Boolean
        Try
            If conn.State <> ConnectionState.Open Then conn.Open()

            Dim cmd As New SqlClient.SqlCommand
            Dim par1 As New SqlClient.SqlParameter("@BatchID", iBatchID)
            Dim par2 As New SqlClient.SqlParameter("@BodyXML", sBodyXML)
            Dim par3 As New SqlClient.SqlParameter("@Entity", sEntity)
            Dim par4 As New SqlClient.SqlParameter("@SubmitCount", iSubmitCount)

            cmd.Parameters.Add(par1)
            cmd.Parameters.Add(par2)
            cmd.Parameters.Add(par3)
            cmd.Parameters.Add(par4)

            cmd.Connection = conn
            cmd.CommandText = "C3Pi_StoreBatch"
            cmd.CommandTimeout = 0  ' wait infinitely for sql query to finish
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to store batch." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Populate Reader Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to store batch." & ControlChars.CrLf & ControlChars.CrLf & ex.Message & " : Populate Reader Error", EventLogEntryType.Error)
                EVENTS = Nothing
            End If

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Chooses which of three stored procedures StoreResult calls.
    ''' </summary>
    Public Enum ResultType
        rtSuccess
        rtFailure
        rtTechnicalError
    End Enum

    ''' <summary>
    ''' Sends the batch ID, the result XML and the count to a procedure chosen by iResultType; for
    ''' example rtFailure selects the one ending in _Fail. A value outside the enum matches no
    ''' branch, so CommandText stays empty, ExecuteNonQuery throws, and the call is reported and
    ''' returns False.
    ''' </summary>
    Public Function StoreResult(ByVal iBatchID As Integer, ByVal iResultType As ResultType, ByVal sBodyXML As String, ByVal iResultCount As Integer) As Boolean
        Try
            If conn.State <> ConnectionState.Open Then conn.Open()

            Dim cmd As New SqlClient.SqlCommand
            Dim par1 As New SqlClient.SqlParameter("@BatchID", iBatchID)
            ' The body XML is sent under the name @ResultXML.
            Dim par2 As New SqlClient.SqlParameter("@ResultXML", sBodyXML)
            Dim par3 As New SqlClient.SqlParameter("@ResultCount", iResultCount)

            cmd.Parameters.Add(par1)
            cmd.Parameters.Add(par2)
            cmd.Parameters.Add(par3)

            cmd.Connection = conn
            If iResultType = ResultType.rtSuccess Then
                cmd.CommandText = "C3Pi_StoreResults_Success"
            ElseIf iResultType = ResultType.rtFailure Then
                cmd.CommandText = "C3Pi_StoreResults_Fail"
            ElseIf iResultType = ResultType.rtTechnicalError Then
                cmd.CommandText = "C3Pi_StoreResults_Technical"

            End If

            cmd.CommandTimeout = 0  ' wait infinitely for sql query to finish
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to store results." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Populate Reader Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to store results." & ControlChars.CrLf & ControlChars.CrLf & ex.Message & " : Populate Reader Error", EventLogEntryType.Error)
                EVENTS = Nothing
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Records one error row through a stored procedure. The procedure can rewrite the error text,
    ''' which comes back through sError. It also decides the two flags returned through
    ''' bShowOnReport and bInvalidateProperty.
    ''' </summary>
    Public Function StoreError(ByVal sTableName As String, ByVal sTableID As String, _
    ByRef sError As String, ByVal sFix As String, ByVal sForm As String, _
    ByVal sEntity As String, ByVal sErrorCode As String, ByVal sBrandCode As String, _
    ByVal sCompanyID As String, ByVal sSubmitDate As String, _
    ByRef bShowOnReport As Boolean, ByRef bInvalidateProperty As Boolean) As Boolean

        Try
            If conn.State <> ConnectionState.Open Then conn.Open()
            ' This local command hides the shared comm field, so the shared command's state is not
            ' changed here.
            Dim comm As New SqlClient.SqlCommand
            ' For example, a 1,250-character message is cut to its first 1,000 characters,
            ' matching par4.Size. A Nothing sError throws here; that lands in Catch and the
            ' function returns False.
            If sError.Length > 1000 Then sError = sError.Substring(0, 1000)
            Dim par1 As New SqlClient.SqlParameter("@TableName", sTableName)
            Dim par2 As New SqlClient.SqlParameter("@TableID", sTableID)
            Dim par3 As New SqlClient.SqlParameter("@CompanyID", sCompanyID)
            Dim par4 As New SqlClient.SqlParameter("@ErrorText", sError)
            Dim par5 As New SqlClient.SqlParameter("@ErrorFix", sFix)
            Dim par6 As New SqlClient.SqlParameter("@FormName", sForm)
            Dim par7 As New SqlClient.SqlParameter("@EntityName", sEntity)
            Dim par8 As New SqlClient.SqlParameter("@ErrorDate", sSubmitDate)
            Dim par9 As New SqlClient.SqlParameter("@ErrorCode", sErrorCode)
            Dim par10 As New SqlClient.SqlParameter("@BrandCode", sBrandCode)
            ' Both flags come back as Int outputs and are converted to Boolean after execution.
            Dim par11 As New SqlClient.SqlParameter("@ShowOnReport", SqlDbType.Int)
            Dim par12 As New SqlClient.SqlParameter("@InvalidateProperty", SqlDbType.Int)

            par11.Direction = ParameterDirection.Output
            par12.Direction = ParameterDirection.Output
            ' An InputOutput string parameter needs a Size so the returned value has room; 1,000
            ' covers the longest text the procedure can hand back. The fix text is likewise
            ' limited to 1,000 characters on the way in.
            par4.Direction = ParameterDirection.InputOutput
            par4.Size = 1000
            par5.Size = 1000

            comm.Parameters.Add(par1)
            comm.Parameters.Add(par2)
            comm.Parameters.Add(par3)
            comm.Parameters.Add(par4)
            comm.Parameters.Add(par5)
            comm.Parameters.Add(par6)
            comm.Parameters.Add(par7)
            comm.Parameters.Add(par8)
            comm.Parameters.Add(par9)
            comm.Parameters.Add(par10)
            comm.Parameters.Add(par11)
            comm.Parameters.Add(par12)

            comm.Connection = conn
            comm.CommandText = "C3Pi_InsertError_Plus"
            comm.CommandTimeout = 0  ' wait infinitely for sql query to finish
            comm.CommandType = CommandType.StoredProcedure
            comm.ExecuteNonQuery()
            ' With Option Strict Off these Object values convert implicitly: 0 becomes False and
            ' any other integer True. A DBNull output fails the conversion, lands in Catch and
            ' returns False, even though the procedure has already run.
            sError = par4.Value
            bInvalidateProperty = par12.Value
            bShowOnReport = par11.Value
            Return True
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show("Unable to send error." & ControlChars.CrLf & ControlChars.CrLf & ex.Message, "Populate Reader Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog("Unable to send error." & ControlChars.CrLf & ControlChars.CrLf & ex.Message & " : Populate Reader Error", EventLogEntryType.Error)
                EVENTS = Nothing
            End If
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Formats a value as a literal for building SQL text. FixSQL("O'Brien", "'") gives 'O''Brien'.
    ''' Nothing, DBNull or an empty string gives NULL unless a default is supplied: FixSQL("", "'",
    ''' "x") gives 'x'. A number such as 5 with no delimiter gives 5.
    ''' </summary>
    Public Function FixSQL(ByVal sValue As Object, Optional ByVal sDelim As String = "", Optional ByVal sDefault As String = "") As String
        ' Or does not short-circuit, but both tests are plain reference comparisons, so evaluating
        ' both is harmless.
        If sValue Is DBNull.Value Or sValue Is Nothing Then
            If sDefault = "" Then
                Return "NULL"
            Else
                Return sDelim & sDefault.Replace("'", "''") & sDelim
            End If
        Else
            If sValue.ToString = "" Then
                If sDefault = "" Then
                    Return "NULL"
                Else
                    Return sDelim & sDefault.Replace("'", "''") & sDelim
                End If
            End If
        End If

        ' Only String values get their quotes doubled. Other types are concatenated through their
        ' string form, and Option Strict Off lets Replace bind late on the Object.
        If sValue.GetType.ToString = "System.String" Then
            sValue = sValue.Replace("'", "''")
        End If

        Return sDelim & sValue & sDelim
    End Function

    ''' <summary>
    ''' Maps a Boolean to 0 or 1 for use as a SQL integer or bit value.
    ''' </summary>
    Public Function FixBool(ByVal bValue As Boolean) As Integer
        If bValue = False Then Return 0
        Return 1
    End Function


    ''' <summary>
    ''' Reads the first Preferences row on the already open connection and copies its "Company Name"
    ''' column. If no row comes back, both name fields keep their earlier values.
    ''' </summary>
    Private Function SetCompanyValues() As Boolean
        Try
            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim CoRst As SqlClient.SqlDataReader
            ' PopulateReader returns Nothing when it fails, after reporting. CoRst.Read then
            ' throws, so that failure is reported a second time by the Catch below.
            CoRst = PopulateReader("Select * from Preferences")
            If CoRst.Read = True Then
                sCompanyName = CoRst.Item("Company Name").ToString
                sSoftwareName = "Pro Gold i2"
            End If
            ' The reader is closed here, but rst still refers to it.
            CoRst.Close()
        Catch ex As Exception
            If Not NonInteractive Then
                MessageBox.Show(ex.Message, "Set Company Values Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim EVENTS As New ProGoldEventLogs
                EVENTS.WriteLog(ex.Message & " : Set Company Values Error", EventLogEntryType.Error)
                EVENTS = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads server, database, password and user ID either from the current user's registry key or,
    ''' when GlobalSQLSettings.UseGlobalSettings is set, from GlobalSQLSettings. It then rebuilds
    ''' the connection strings. Every registry failure is reported and returns False before any
    ''' string is rebuilt.
    ''' </summary>
    Public Function PGConnectionSettings() As Boolean
        Dim reg As Microsoft.Win32.RegistryKey

        If Not GlobalSQLSettings.UseGlobalSettings Then
            Try
                ' OpenSubKey returns Nothing for a missing key without throwing. The first
                ' GetValue below then throws, and that is reported as a missing server entry.
                reg = Registry.CurrentUser.OpenSubKey("SOFTWARE\Belbevik Systems\ProGoldE\DataPath")
            Catch ex As Exception
                If Not NonInteractive Then
                    MessageBox.Show(ex.Message, "Unable to find registry information", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    Dim EVENTS As New ProGoldEventLogs
                    EVENTS.WriteLog(ex.Message & " : Unable to find registry information", EventLogEntryType.Error)
                    EVENTS = Nothing
                End If
                Return False
            End Try

            Try
                ' GetValue returns Nothing for a missing value name without throwing, so a missing
                ' entry leaves the field Nothing and the connection string gets an empty part.
                ' Option Strict Off allows the Object to be assigned to a String.
                sServer = reg.GetValue("Server")
            Catch ex As Exception
                If Not NonInteractive Then
                    MessageBox.Show(ex.Message, "Unable to find server entry", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    Dim EVENTS As New ProGoldEventLogs
                    EVENTS.WriteLog(ex.Message & " : Unable to find Server Entry", EventLogEntryType.Error)
                    EVENTS = Nothing
                End If
                Return False
            End Try

            Try
                sDatabase = reg.GetValue("Database")
            Catch ex As Exception
                If Not NonInteractive Then
                    MessageBox.Show(ex.Message, "Unable to find database entry", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    Dim EVENTS As New ProGoldEventLogs
                    EVENTS.WriteLog(ex.Message & " : Unable to find database entry", EventLogEntryType.Error)
                    EVENTS = Nothing
                End If
                Return False
            End Try

            Try
                sPassword = reg.GetValue("Password")
            Catch ex As Exception
                If Not NonInteractive Then
                    MessageBox.Show(ex.Message, "Unable to find password entry", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    Dim EVENTS As New ProGoldEventLogs
                    EVENTS.WriteLog(ex.Message & " : Unable to find password entry", EventLogEntryType.Error)
                    EVENTS = Nothing
                End If
                Return False
            End Try

            Try
                sUserID = reg.GetValue("UserID")
            Catch ex As Exception
                If Not NonInteractive Then
                    MessageBox.Show(ex.Message, "Unable to find userid entry", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    Dim EVENTS As New ProGoldEventLogs
                    EVENTS.WriteLog(ex.Message & " : Unable to find userid entry", EventLogEntryType.Error)
                    EVENTS = Nothing
                End If
                Return False
            End Try
            reg.Close()
        Else
            ' The global values are copied as they are, with no checks.
            sServer = GlobalSQLSettings.ServerIP
            sUserID = GlobalSQLSettings.UserID
            sPassword = GlobalSQLSettings.Password
            sDatabase = GlobalSQLSettings.Database
        End If

        ' Assigns the new string to conn, so the connection must be closed here. True only means
        ' the values were read, not that they work.
        PopulateConnStr()
        Return True

    End Function

    ''' <summary>
    ''' Returns "server|user|password|database", for example "S1|sa|pw|DB", or an empty string when
    ''' the settings cannot be loaded. A value containing "|" makes the fields ambiguous to anyone
    ''' splitting the string. The settings are read into an instance of their own, so this
    ''' instance's connection may be open.
    ''' </summary>
    Public Function GetPGConnectionParams() As String
        Dim sRet As String = ""
        Dim oSettings As New SQL(NonInteractive)
        If oSettings.PGConnectionSettings() Then
            sRet = oSettings.Server & "|" & oSettings.UserID & "|" & oSettings.Password & "|" & oSettings.Database
        End If
        Return sRet
    End Function

    ''' <summary>
    ''' Builds the SqlClient string directly instead of calling PopulateConnStr. The ADO string is
    ''' not updated, and no Connection Timeout is set, so SqlClient's default of 15 seconds applies
    ''' rather than 120.
    ''' </summary>
    Private Function VMLConnectionSettings() As Boolean
        sServer = My.Settings.SQLServer
        sDatabase = "Progress"
        sUserID = My.Settings.SQLUserID
        sPassword = My.Settings.SQLPassword
        sqlConnectionString = "Data Source=" & sServer & ";Initial Catalog=" & sDatabase & ";User ID=" & sUserID & ";Password=" & sPassword & ";MultipleActiveResultSets=True"
        conn.ConnectionString = sqlConnectionString
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as VMLConnectionSettings with a different database: it leaves the ADO string
    ''' unchanged and uses the default timeout.
    ''' </summary>
    Private Function SupportConnectionSettings() As Boolean

        sServer = My.Settings.SQLServer
        sDatabase = "SupportCenter"
        sUserID = My.Settings.SQLUserID
        sPassword = My.Settings.SQLPassword
        sqlConnectionString = "Data Source=" & sServer & ";Initial Catalog=" & sDatabase & ";User ID=" & sUserID & ";Password=" & sPassword & ";MultipleActiveResultSets=True"
        conn.ConnectionString = sqlConnectionString
        Return True
    End Function

    ''' <summary>
    ''' A user ID of "*" selects integrated security. Otherwise SQL authentication is used. For
    ''' example, server S1, database D and user "*" give "Data Source=S1;Initial
    ''' Catalog=D;Integrated Security=True;MultipleActiveResultSets=True;Connection Timeout=120;".
    ''' </summary>
    Private Sub PopulateConnStr()
        ' accepts nothing, generates the connection strings
        If sUserID = "*" Then
            sqlConnectionString = "Data Source=" & sServer & ";Initial Catalog=" & sDatabase & ";Integrated Security=True;MultipleActiveResultSets=True;Connection Timeout=120;"
            sqlADOConnectionString = "Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=" & sDatabase & ";Data Source=" & sServer
        Else
            sqlConnectionString = "Data Source=" & sServer & ";Initial Catalog=" & sDatabase & ";User ID=" & sUserID & ";Password=" & sPassword & ";MultipleActiveResultSets=True;Connection Timeout=120;"
            sqlADOConnectionString = "Provider=SQLOLEDB.1;Password=" & sPassword & ";Persist Security Info=True;User ID=" & sUserID & ";Initial Catalog=" & sDatabase & ";Data Source=" & sServer
        End If
        ' Throws if conn is open. The property setters call this without a Try, so the exception
        ' reaches their caller.
        conn.ConnectionString = sqlConnectionString
    End Sub

End Class
