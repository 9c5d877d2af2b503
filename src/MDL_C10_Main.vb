' Starts the settings program as a single instance and holds the state shared by its form and
' KousinKinou. Main takes a named mutex, initialises FK01 with this program's ID, logs the start,
' runs FRM_C10_001, then finalises and releases the mutex. Each entry in the nine public
' typKinouInfo lists keeps the loaded value in UNYO_VAL and the value to save in UNYO_VAL_New.
Imports System.Threading
Module MDL_C10_Main
    Public Const C_MSGBOX_TITLE As String = "伝票機能設定"
    Public Const C_PG_ID As String = "C10"
	''' <summary>
	''' KousinKinou writes the literal 'Kinou' into its SQL rather than reading this constant, so
	''' changing it here does not change those queries.
	''' </summary>
	Public Const C_UNYO_PG_ID As String = "Kinou"
    Public m_KinouHtu As New List(Of typKinouInfo)
    Public m_KinouSir As New List(Of typKinouInfo)
    Public m_KinouSha As New List(Of typKinouInfo)
    Public m_KinouMit As New List(Of typKinouInfo)
    Public m_KinouJyu As New List(Of typKinouInfo)
    Public m_KinouUri As New List(Of typKinouInfo)
    Public m_KinouNyukn As New List(Of typKinouInfo)
    Public m_KinouNsk As New List(Of typKinouInfo)
    Public m_KinouPrd As New List(Of typKinouInfo)

    Private m_mutex As Mutex
    '------------------------------------------------------------------------------------
    '   機能      : SubMain
    '   返り値    : なし
    '   機能説明  : 
    '   備考      : 
    '------------------------------------------------------------------------------------
    Public Sub Main()
        Dim ErrMsg As String = ""
        Dim strMutexNm As String
        Dim blnMutexFlg As Boolean = False

        Try
            blnMutexFlg = False

            'ミューテックス名(フルパスを指定する）
            strMutexNm = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            'ミューテックス名を指定してアプリケーションの二重起動は阻止
            m_mutex = New Mutex(False, strMutexNm)

            ' A zero timeout returns at once; False means another process already owns a mutex of
            ' this name.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Try
            Else
                ' Set only once the mutex is owned, so ReleaseMutex in Finally runs only when this
                ' process holds it.
                blnMutexFlg = True
            End If

            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
            'PG_ID設定
            gstrPgID = MDL_C10_Main.C_PG_ID

            ' A non-zero result ends Main without showing the form, and any message left in ErrMsg
            ' is shown by the Finally block.
            If FK01_Initialize(True, ErrMsg) <> 0 Then
                Exit Try
            End If

            '起動をログに残す
            Call FK01_WriteOpeLog("起動", "")
            '設定フォーム起動
            Using w_setteiform As New FRM_C10_001()
                ' If the form's constructor leaves DialogResult at Abort, the form is disposed
                ' without ever being run.
                If w_setteiform.DialogResult <> DialogResult.Abort Then
                    Call System.Windows.Forms.Application.Run(w_setteiform)
                End If
            End Using

            ' Reached only on the normal path; a second instance, a failed initialisation or an
            ' exception skips it.
            FK01_Finalize()
        Catch exp As Exception
            Dim sm As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = sm.GetFrame(0)
            ErrMsg = exp.Message + vbCrLf + vbCrLf + sf.GetMethod().ToString
        Finally
            If ErrMsg <> "" Then
                Call MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            'ミューテックスの解放
            If blnMutexFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' typKinouInfo is a value type, so reading an element of a List gives a copy, and a change
    ''' only takes effect once the whole element is written back to the list.
    ''' </summary>
    Public Structure typKinouInfo
        Dim PGID As String
        Dim TAN_CD As String
        Dim UNYO_KEY As String
        Dim KEY_NM As String
        Dim CAPTION As String
        Dim UNYO_VAL As String
        Dim HENKO_OK As Boolean
        Dim HYOJI_OK As Boolean
        Dim UNYO_VAL_New As String
        Dim BIKOU_1 As String
        Dim BIKOU_2 As String
        Dim BIKOU_3 As String
        ''' <summary>
        ''' UNYO_VAL_New starts equal to UNYO_VAL, so KousinKinou writes nothing for this entry
        ''' until the value to save is changed; CAPTION is not set here.
        ''' </summary>
        Public Sub SetItem(PI_TanCd As String, PI_PGID As String, PI_Key As String, PI_KeyNm As String, PI_Val As String,
                    PI_HenkoOk As Integer, PI_HyojiOk As Integer, Optional PI_Bikou1 As String = "", Optional PI_Bikou2 As String = "", Optional PI_Bikou3 As String = "")
            Me.TAN_CD = PI_TanCd
            Me.PGID = PI_PGID
            Me.KEY_NM = PI_KeyNm
            Me.UNYO_KEY = PI_Key
            Me.UNYO_VAL = PI_Val
            Me.UNYO_VAL_New = PI_Val

            ' Only the value 1 gives True; 0, 2 or any other number gives False.
            If PI_HenkoOk = 1 Then
                Me.HENKO_OK = True
            Else
                Me.HENKO_OK = False
            End If
            If PI_HyojiOk = 1 Then
                Me.HYOJI_OK = True
            Else
                Me.HYOJI_OK = False
            End If
            Me.BIKOU_1 = PI_Bikou1
            Me.BIKOU_2 = PI_Bikou2
            Me.BIKOU_3 = PI_Bikou3
        End Sub
        '---------------------------------------
        '   機能      : CopyItem
        '   返り値    : なし
        '   機能説明  : 
        '   備考      : 
        '---------------------------------------
        Public Sub CopyItem(ByRef PI_Unyo As FK01.gtypUnyoInfo)
            ' Every string field of the source is trimmed, so each one must not be Nothing;
            ' CAPTION is left untouched.
            Me.TAN_CD = PI_Unyo.TAN_CD.Trim
            Me.PGID = PI_Unyo.PGID.Trim
            Me.KEY_NM = PI_Unyo.KEY_NM.Trim
            Me.UNYO_KEY = PI_Unyo.UNYO_KEY.Trim
            Me.UNYO_VAL = PI_Unyo.UNYO_VAL.Trim
            Me.UNYO_VAL_New = PI_Unyo.UNYO_VAL.Trim
            Me.HENKO_OK = PI_Unyo.HENKO_OK
            Me.HYOJI_OK = PI_Unyo.HYOJI_OK
            Me.BIKOU_1 = PI_Unyo.BIKOU_1.Trim
            Me.BIKOU_2 = PI_Unyo.BIKOU_2.Trim
            Me.BIKOU_3 = PI_Unyo.BIKOU_3.Trim
        End Sub
    End Structure
End Module
