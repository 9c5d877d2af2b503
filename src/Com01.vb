Imports System.Data.SqlClient

''' <summary>
''' データベース接続クラス（SQL Server / System.Data.SqlClient）。
''' 接続情報はデータリンクファイル（.udl）から読み込み、接続が閉じている時は各処理で開き直す。
''' 戻り値は Com01Def.Com01Err（Ok = 正常、Inv = 該当データなし、負の値 = 異常）。
''' </summary>
Public Class Com01
    Implements IDisposable

    Private Const C_MODULE_NAME As String = "Com01"

    ''' <summary>エラーログの出力フォルダ</summary>
    Public m_logDir As String = ""
    ''' <summary>一度でも接続に成功した時 True</summary>
    Public m_OpenSuccessed As Boolean = False

    ''' <summary>
    ''' The connection is created by OpenCnn only when it is Nothing, and it is then reused. Close
    ''' leaves the object in place, and OpenCnn reopens it on the next call.
    ''' </summary>
    Private m_cnn As SqlConnection
    ''' <summary>
    ''' BeginTrans sets this field. NewCommand attaches it to every command, and Commit and RollBack
    ''' clear it.
    ''' </summary>
    Private m_tran As SqlTransaction
    Private m_cnnString As String = ""

    ''' <summary>最後に発生したエラーの内容</summary>
    Public Property ErrorMessage As String = ""

    ''' <summary>
    ''' 接続文字列を設定して接続する。PI_CnnString が空の時は PI_UdlPath のデータリンクファイルから読み込む。
    ''' 戻り値 0 = 正常、負の値 = 異常（ErrorMessage に内容）
    ''' </summary>
    Public Function SetConnectionString(ByVal PI_CnnString As String, ByVal PI_UdlPath As String) As Integer
        Try
            Dim strInit As String = PI_CnnString
            If strInit = "" Then
                ' データリンクファイル（UTF-16）：[oledb] とコメント行の後が OLE DB の初期化文字列
                For Each strLine As String In IO.File.ReadAllLines(PI_UdlPath, System.Text.Encoding.Unicode)
                    ' strInit is overwritten on each qualifying line, so the last non-blank line
                    ' that starts with neither "[" nor ";" is the one used.
                    If strLine.Trim <> "" AndAlso Not strLine.StartsWith("[") AndAlso Not strLine.StartsWith(";") Then strInit = strLine.Trim
                Next
            End If
            ' SqlClient が受け付けるキーだけを移す（Provider などの OLE DB 固有キーは除く）
            Dim src As New Common.DbConnectionStringBuilder With {.ConnectionString = strInit}
            Dim csb As New SqlConnectionStringBuilder
            For Each strKey As String In src.Keys
                ' Only keys that SqlConnectionStringBuilder recognizes are copied. Any other key
                ' is dropped without an error.
                If csb.ContainsKey(strKey) Then csb(strKey) = src(strKey)
            Next
            ' The fixed timeout replaces any timeout given in the source string.
            csb.ConnectTimeout = C_cnnTimeout
            m_cnnString = csb.ConnectionString
            ' The method connects immediately, so bad connection information is reported here
            ' rather than on the first query. A failure returns Err converted to Integer.
            Return If(OpenCnn(), 0, Com01Def.Com01Err.Err)
        Catch ex As Exception
            ' The message names the .udl path even when the string came from PI_CnnString.
            SetError(ex, "接続情報（" & PI_UdlPath & "）の読み込みに失敗しました。")
            Return Com01Def.Com01Err.Err
        End Try
    End Function

    ''' <summary>SELECT を実行して結果を PO_Ds に格納する（該当なしは Inv、結果テーブルは列だけで作成される）</summary>
    Public Function ExecuteAdapter(ByVal PI_Sql As String, ByVal PO_Ds As DataSet, ByVal PI_TableNm As String) As Com01Def.Com01Err
        Try
            If Not OpenCnn() Then Return Com01Def.Com01Err.Err
            Using da As New SqlDataAdapter(NewCommand(PI_Sql))
                ' Fill returns the number of rows added. With an empty table name, Fill uses the
                ' adapter's default table name.
                Dim lngCnt As Integer = If(PI_TableNm = "", da.Fill(PO_Ds), da.Fill(PO_Ds, PI_TableNm))
                ' Zero rows gives Inv rather than an error, so callers can tell "no data" apart
                ' from a failure.
                Return If(lngCnt = 0, Com01Def.Com01Err.Inv, Com01Def.Com01Err.Ok)
            End Using
        Catch ex As Exception
            Return SetError(ex, PI_Sql)
        End Try
    End Function

    ''' <summary>更新系SQLを実行する（PO_RowCount に処理件数）</summary>
    Public Function RunSql(ByVal PI_Sql As String, ByRef PO_RowCount As Integer) As Com01Def.Com01Err
        ' The count is reset first, so every failure path leaves it at 0.
        PO_RowCount = 0
        Try
            If Not OpenCnn() Then Return Com01Def.Com01Err.Err
            Using cmd As SqlCommand = NewCommand(PI_Sql)
                PO_RowCount = cmd.ExecuteNonQuery()
            End Using
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return SetError(ex, PI_Sql)
        End Try
    End Function

    ''' <summary>サーバーの現在日時を SQL の日付リテラル用文字列で返す（PI_Option は呼出元が常に False）</summary>
    Public Function GetSvrTime(ByVal PI_Option As Boolean) As String
        ' The local clock is the fallback. If opening the connection or running the query fails,
        ' the error is still recorded and a local-time string is returned.
        Dim dtm As Date = Now
        Try
            If OpenCnn() Then
                Using cmd As SqlCommand = NewCommand("SELECT GETDATE()")
                    dtm = CDate(cmd.ExecuteScalar())
                End Using
            End If
        Catch ex As Exception
            SetError(ex, "SELECT GETDATE()")
        End Try
        ' The invariant culture and the fixed pattern keep the literal independent of regional
        ' settings.
        Return dtm.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>トランザクションを開始する</summary>
    Public Function BeginTrans() As Com01Def.Com01Err
        Try
            If Not OpenCnn() Then Return Com01Def.Com01Err.Err
            ' While a transaction is pending, every later command must carry it, and NewCommand
            ' attaches it.
            m_tran = m_cnn.BeginTransaction()
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return SetError(ex, "BEGIN TRANSACTION")
        End Try
    End Function

    ''' <summary>トランザクションを確定する</summary>
    Public Function Commit() As Com01Def.Com01Err
        Try
            ' With no pending transaction, Ok is returned without doing anything.
            If m_tran IsNot Nothing Then m_tran.Commit()
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return SetError(ex, "COMMIT")
        Finally
            ' The field is cleared even when Commit throws, so later commands run without a
            ' transaction.
            m_tran = Nothing
        End Try
    End Function

    ''' <summary>トランザクションを取り消す</summary>
    Public Function RollBack() As Com01Def.Com01Err
        Try
            If m_tran IsNot Nothing Then m_tran.Rollback()
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return SetError(ex, "ROLLBACK")
        Finally
            m_tran = Nothing
        End Try
    End Function

    ''' <summary>接続を閉じる（次の処理で開き直す）</summary>
    Public Sub Close()
        ' A pending transaction is rolled back before the connection is closed, so no uncommitted
        ' work survives Close.
        If m_tran IsNot Nothing Then RollBack()
        If m_cnn IsNot Nothing Then m_cnn.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
        ' The field is set to Nothing, so a later call builds a new SqlConnection.
        If m_cnn IsNot Nothing Then m_cnn.Dispose()
        m_cnn = Nothing
    End Sub

    ' 接続が閉じていれば開く（ロック待ち時間も設定する）
    Private Function OpenCnn() As Boolean
        Try
            ' An open connection is reused as it is. The lock timeout is not sent again.
            If m_cnn IsNot Nothing AndAlso m_cnn.State = ConnectionState.Open Then Return True
            ' The connection string is read only when the object is created. A later
            ' SetConnectionString does not change an object that already exists.
            If m_cnn Is Nothing Then m_cnn = New SqlConnection(m_cnnString)
            m_cnn.Open()
            ' The lock timeout is set after each successful Open, so each newly opened session
            ' carries it.
            Using cmd As SqlCommand = NewCommand("SET LOCK_TIMEOUT " & C_lockTimeout)
                cmd.ExecuteNonQuery()
            End Using
            ' This flag is set once and never reset.
            m_OpenSuccessed = True
            Return True
        Catch ex As Exception
            SetError(ex, "データベースへの接続に失敗しました。")
            Return False
        End Try
    End Function

    Private Function NewCommand(ByVal PI_Sql As String) As SqlCommand
        ' Each command takes the current transaction (Nothing when there is none) and the shared
        ' command timeout.
        Return New SqlCommand(PI_Sql, m_cnn, m_tran) With {.CommandTimeout = C_sqlTimeout}
    End Function

    ' エラー内容を ErrorMessage とエラーログに記録し、戻り値に変換する
    Private Function SetError(ByVal ex As Exception, ByVal PI_Info As String) As Com01Def.Com01Err
        Dim sqlEx As SqlException = TryCast(ex, SqlException)
        If sqlEx IsNot Nothing Then
            Select Case sqlEx.Number
                ' These numbers return PrKeyErr or LockErr at once. ErrorMessage and the log are
                ' not updated, so ErrorMessage still holds the previous error.
                Case 2627, 2601 : Return Com01Def.Com01Err.PrKeyErr
                Case 1222 : Return Com01Def.Com01Err.LockErr
            End Select
        End If
        ' The first server error message is preferred over the wrapper message when one exists.
        ErrorMessage = If(sqlEx IsNot Nothing AndAlso sqlEx.Errors.Count > 0, sqlEx.Errors(0).Message, ex.Message)
        Try
            If m_logDir <> "" Then
                ' A log file is written per month, named by "yyyyMM". A blank m_logDir turns
                ' logging off. A failure to write is swallowed, so the original error still
                ' returns.
                IO.File.AppendAllText(IO.Path.Combine(m_logDir, "Com01Err_" & Now.ToString("yyyyMM", Globalization.CultureInfo.InvariantCulture) & ".log"),
                                      "<" & Now.ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "> " & ErrorMessage & " " & PI_Info & vbCrLf)
            End If
        Catch
        End Try
        ' Every other exception, including non-SQL ones, maps to Err.
        Return Com01Def.Com01Err.Err
    End Function
End Class
