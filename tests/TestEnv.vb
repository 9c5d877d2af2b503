''' <summary>
''' Shared set-up of the tests: the session that the program opens at start (FK01_Initialize with the four
''' command-line values this run was started with), database reads for checking results, and the answer
''' to a message box that the code under test shows.
''' </summary>
Module TestEnv
    Private m_ready As Boolean

    ''' <summary>Opens the session once (again after a test has closed it with FK01_Finalize).</summary>
    Public Sub Init()
        If m_ready AndAlso FK01.gcnnMain IsNot Nothing Then Return
        Dim msg As String = ""
        FK01.gstrPgID = MDL_C10_Main.C_PG_ID
        Assert.True(FK01_Initialize(True, msg) = 0, msg)
        m_ready = True
    End Sub

    ''' <summary>Marks the session closed, so that the next Init opens it again.</summary>
    Public Sub Closed()
        m_ready = False
    End Sub

    ''' <summary>Reads rows through the program's own connection.</summary>
    Public Function Query(sql As String) As DataTable
        Init()
        Dim ds As New DataSet
        Dim rtn As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(sql, ds, "")
        Assert.True(rtn >= 0, FK01.gcnnMain.ErrorMessage)
        Return ds.Tables(0)
    End Function

    ''' <summary>Runs an update through the program's own connection and returns the row count.</summary>
    Public Function Exec(sql As String) As Integer
        Init()
        Dim cnt As Integer
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, cnt))
        Return cnt
    End Function

    ''' <summary>
    ''' Runs PI_Action on this thread and answers every message box it shows with PI_Answer. Returns the texts
    ''' of the message boxes, in order.
    ''' </summary>
    Public Function AnswerMessageBoxes(PI_Action As Action, Optional PI_Answer As DialogResult = DialogResult.OK) As List(Of String)
        Dim texts As New List(Of String)
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                             texts.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text).Concat({MessageText(f)})))
                                             f.DialogResult = PI_Answer
                                         End If
                                     Next
                                 End Sub
            tmr.Start()
            PI_Action()
        End Using
        Return texts
    End Function

    ' Mono's message box draws its text itself; the text is kept in a private field.
    Private Function MessageText(f As Form) As String
        Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(fld Is Nothing, "", CStr(fld.GetValue(f)))
    End Function

    ''' <summary>Lets queued window messages and timers run until PI_Done is true or the time is up.</summary>
    Public Function PumpUntil(PI_Done As Func(Of Boolean), Optional PI_Seconds As Integer = 20) As Boolean
        Dim limit As Date = Now.AddSeconds(PI_Seconds)
        Do Until PI_Done()
            If Now > limit Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function
End Module
