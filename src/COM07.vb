''' <summary>
''' Rounds decimal amounts to a chosen number of decimal places or significant digits, and splits
''' tax out of an amount. Both rounding functions take the absolute value and write it as a
''' 30-decimal fixed-point string. They cut that string after the last kept digit, decide from the
''' dropped digits whether to add one unit, and reapply the sign at the end, so -2.5 rounds to -3
''' just as 2.5 rounds to 3. The tax routine passes its raw tax through COM07_RoundDecimal at zero
''' decimals. In both rounding functions, a digit count out of range or an exception returns 0 and
''' shows a warning dialog.
''' </summary>
Public Module Com07
    Private Const C_MODULE_NAME As String = "MDL_COM07"

    ''' <summary>
    ''' 丸め処理区分
    ''' </summary>
    Public Enum Com07_RoundKbn
        Down = 0     '切り捨て
        Up = 1       '切り上げ
        UpDown = 2   '四捨五入
        ''' <summary>
        ''' The two-stage kinds become Up or UpDown inside COM07_RoundDecimal, and they only behave
        ''' differently when its two-stage flag is True.
        ''' </summary>
        Up_2dan = 11        '切り上げ(2段判定)
        UpDown_2dan = 12    '四捨五入(2段判定)
    End Enum

    ''' <summary>
    ''' 内税、外税処理区分
    ''' </summary>
    Public Enum Com07_Zeikbn
        Uti = 0      '内税
        Soto = 1     '外税
    End Enum

    ''' <summary>
    ''' 四捨五入処理
    ''' </summary>
    ''' <param name="PI_Num">対象数値</param>
    ''' <param name="PI_Place">丸め桁数</param>
    ''' <param name="PI_Kbn">[  0]切り捨て・[  1]切り上げ・[  2]四捨五入
    ''' [ 11]切り上げ(2段判定)・[ 12]四捨五入(2段判定)</param>
    ''' <param name="PI_IsYuko2danMarume">２段判定丸めの実行有無</param>
    ''' <returns>丸め後の数値</returns>
    Public Function COM07_RoundDecimal(ByVal PI_Num As Decimal, ByVal PI_Place As Integer, ByVal PI_Kbn As Com07_RoundKbn, Optional ByVal PI_IsYuko2danMarume As Boolean = False)

        Dim WW_Num As Decimal
        Dim WW_Sign As Integer
        Dim WW_Num_Str As String
        Dim WW_DecStr As String
        Dim WW_IntCount As Integer
        Dim WW_DecCount As Integer
        Dim WW_DecPosi As Integer
        Dim WW_Err_COBOL As String = ""

        ' The result starts at 0, so the range-check exit and the catch both return 0.
        COM07_RoundDecimal = 0
        Try
            WW_Num = 0
            If PI_Place < 0 Or PI_Place > 12 Then
                WW_Err_COBOL = "丸め桁数の指定が不正です"
                Exit Function
            End If

            ' With the flag set, the value is first rounded one place further and then rounded
            ' again at PI_Place. For example, 0.45 with UpDown_2dan at 0 places becomes 0.5 and
            ' then 1, while a plain UpDown sees the digit 4 and gives 0.
            Select Case PI_Kbn
                Case Com07_RoundKbn.Up_2dan
                    PI_Kbn = Com07_RoundKbn.Up
                    If PI_IsYuko2danMarume = True Then
                        PI_Num = COM07_RoundDecimal(PI_Num, PI_Place + 1, PI_Kbn)
                    End If
                Case Com07_RoundKbn.UpDown_2dan
                    PI_Kbn = Com07_RoundKbn.UpDown
                    If PI_IsYuko2danMarume = True Then
                        PI_Num = COM07_RoundDecimal(PI_Num, PI_Place + 1, PI_Kbn)
                    End If
            End Select

            WW_Sign = Math.Sign(PI_Num)
            WW_Num = Math.Abs(PI_Num)
            ' Decimal holds at most 28 decimal places, so F30 writes every digit without rounding
            ' anything away.
            WW_Num_Str = WW_Num.ToString("F30")

            WW_DecPosi = InStrRev(WW_Num_Str, ".")
            If WW_DecPosi > 0 Then
                WW_IntCount = WW_DecPosi - 1
                WW_DecCount = Len(WW_Num_Str) - WW_DecPosi
            Else
                WW_IntCount = Len(WW_Num_Str)
                WW_DecCount = 0
            End If

            ' The first dropped digit sits at position WW_IntCount + PI_Place + 2, which skips the
            ' integer digits, the point and the kept decimals. For 12.345 at 1 place, WW_IntCount
            ' is 2, so position 5 gives "4".
            If WW_DecCount > PI_Place Then
                WW_DecStr = Mid(WW_Num_Str, WW_IntCount + PI_Place + 2, 1)
            Else
                WW_DecStr = "0"
            End If

            ' Left keeps the integer digits, the point and PI_Place decimals, so 12.345 at 1 place
            ' gives "12.3". Any kind not listed here leaves WW_Num as the unrounded magnitude.
            Select Case PI_Kbn
                Case Com07_RoundKbn.UpDown
                    Select Case WW_DecStr
                        Case "0" To "4"
                            WW_Num = CDec(Left(WW_Num_Str, WW_IntCount + PI_Place + 1))
                        Case Else
                            WW_Num = CDec(Left(WW_Num_Str, WW_IntCount + PI_Place + 1)) + CDec((10 ^ (-1 * PI_Place)))
                    End Select
                Case Com07_RoundKbn.Up
                    ' Up looks only at the first dropped digit, so 12.345 at 1 place sees "4" and
                    ' gives 12.4.
                    If WW_DecStr = "0" Then
                        WW_Num = CDec(Left(WW_Num_Str, WW_IntCount + PI_Place + 1))
                    Else
                        WW_Num = CDec(Left(WW_Num_Str, WW_IntCount + PI_Place + 1)) + CDec((10 ^ (-1 * PI_Place)))
                    End If
                Case Com07_RoundKbn.Down
                    WW_Num = CDec(Left(WW_Num_Str, WW_IntCount + PI_Place + 1))
            End Select

            WW_Num = WW_Sign * WW_Num
            COM07_RoundDecimal = WW_Num

            Exit Function

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names it.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_Err_COBOL = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ToString
            Exit Function

        Finally
            ' Finally shows the dialog for both the range error and a caught exception, after the
            ' Exit Function has run.
            If WW_Err_COBOL <> "" Then
                MessageBox.Show(WW_Err_COBOL, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function


    ''' <summary>
    ''' 丸め処理（COBOL同等品　桁数指定より多い場合にのみ丸めを行う)
    ''' </summary>
    ''' <param name="PI_Num">対象数値</param>
    ''' <param name="PI_Keta">丸め桁数</param>
    ''' <returns>丸め後の数値</returns>
    Public Function COM07_MarumeEx(ByVal PI_Num As Decimal, ByVal PI_Keta As Integer, Optional ByVal PI_Yuko As Boolean = False)

        Dim WW_Num As Decimal
        Dim WW_Sign As Integer
        Dim WW_Num_Str As String
        Dim WW_DecPosi As Integer
        Dim WW_IntLen As Integer
        Dim WW_DecLen As Integer
        Dim WW_STR As String
        Dim WW_DecStr As String
        Dim WW_Step As Integer
        Dim WW_T As Integer
        Dim WW_Err_COBOL As String = ""

        COM07_MarumeEx = 0

        Try
            WW_Num = 0
            ' With PI_Yuko set, PI_Keta counts significant digits and must be 1 to 12. Otherwise
            ' it counts decimal places, 0 to 12.
            If PI_Yuko Then
                If PI_Keta < 1 Or PI_Keta > 12 Then
                    WW_Err_COBOL = "丸め桁数の指定が不正です"
                    Exit Function
                End If
            Else
                If PI_Keta < 0 Or PI_Keta > 12 Then
                    WW_Err_COBOL = "丸め桁数の指定が不正です"
                    Exit Function
                End If
            End If
            WW_Sign = Math.Sign(PI_Num)
            WW_Num = Math.Abs(PI_Num)
            WW_Num_Str = WW_Num.ToString("F30")

            WW_DecPosi = InStrRev(WW_Num_Str, ".")
            If WW_DecPosi > 0 Then
                WW_IntLen = WW_DecPosi - 1
                WW_DecLen = Len(WW_Num_Str) - WW_DecPosi
            Else
                WW_IntLen = Len(WW_Num_Str)
                WW_DecLen = 0
            End If

            ' WW_STR holds the integer digits and WW_DecStr holds all decimal digits.
            WW_STR = Left(WW_Num_Str, WW_IntLen)
            WW_DecStr = Right(WW_Num_Str, WW_DecLen)

            ' An integer part of a lone "0" counts as no significant digits, so 0.0123 gets
            ' WW_IntLen 0.
            If WW_IntLen = 1 And Left(WW_Num_Str, 1) = "0" Then
                WW_IntLen = 0
            End If

            If PI_Yuko Then
                ' WW_Step is the number of significant digits left for decimals after the integer
                ' digits.
                WW_Step = PI_Keta - WW_IntLen
                ' When the integer digits already use up PI_Keta, the value is only rounded to a
                ' whole number and its integer digits are kept. So 12345 with 3 digits stays
                ' 12345, and 123.6 with 3 digits gives 124.
                If WW_Step < 0 Then
                    WW_Num = COM07_MarumeEx(WW_Num, 0)
                ElseIf WW_Step = 0 Then
                    WW_Num = COM07_MarumeEx(WW_Num, 0)
                Else
                    ' For values below 1, leading decimal zeros are skipped. For 0.001234 with 2
                    ' digits, the first non-zero is at 3, so 3 + 2 - 1 = 4 decimals gives 0.0012.
                    If WW_STR = "0" Then
                        If WW_DecLen > 0 Then
                            ' The reset matters when every decimal is zero. The position then
                            ' becomes PI_Keta - 1, and a zero value stays zero.
                            WW_DecPosi = 0
                            For WW_T = 1 To WW_DecLen
                                If Mid(WW_DecStr, WW_T, 1) <> "0" Then
                                    WW_DecPosi = WW_T
                                    Exit For
                                End If
                            Next
                            WW_DecPosi = WW_DecPosi + PI_Keta - 1

                            ' The recursive calls take the non-significant branch below, so they
                            ' get its half-to-even rule. WW_Num is already non-negative here.
                            WW_Num = COM07_MarumeEx(WW_Num, WW_DecPosi)
                        Else
                            WW_Num = WW_Num
                        End If
                    Else
                        ' For 12.345 with 4 digits, 4 - 2 leaves 2 decimals, giving 12.34: the
                        ' dropped 5 has nothing after it and the preceding 4 is even.
                        WW_DecPosi = PI_Keta - WW_IntLen
                        WW_Num = COM07_MarumeEx(WW_Num, WW_DecPosi)
                    End If
                End If
            Else
                If WW_DecLen > PI_Keta Then
                    ' This truncates to PI_Keta decimals, and the branches below decide whether to
                    ' add one unit of 10^-PI_Keta.
                    WW_Num = CDec(WW_STR & "." & Left(WW_DecStr, PI_Keta))

                    ' Exact halves round to even: 2.5 at 0 places gives 2, 3.5 gives 4, and 1.25 at
                    ' 1 place gives 1.2, while any non-zero digit after the 5 rounds up (2.51 gives
                    ' 3). With no decimals kept, the parity comes from the last integer digit.
                    Select Case Mid(WW_DecStr, PI_Keta + 1, 1)
                        Case "5"
                            ' Because the string carries every decimal digit, this zero test
                            ' detects an exact half reliably.
                            If Mid(WW_DecStr, PI_Keta + 2).TrimEnd("0"c) = "" Then
                                If PI_Keta = 0 Then
                                    Select Case Right(WW_STR, 1)
                                        Case "0", "2", "4", "6", "8"
                                            WW_Num = WW_Num
                                        Case Else
                                            WW_Num = WW_Num + (10 ^ (-1 * PI_Keta))
                                    End Select
                                Else
                                    Select Case Mid(WW_DecStr, PI_Keta, 1)
                                        Case "0", "2", "4", "6", "8"
                                            WW_Num = WW_Num
                                        Case Else
                                            WW_Num = WW_Num + (10 ^ (-1 * PI_Keta))
                                    End Select
                                End If
                            Else
                                WW_Num = WW_Num + (10 ^ (-1 * PI_Keta))
                            End If
                        Case "0" To "4"
                            WW_Num = WW_Num
                        Case Else
                            WW_Num = WW_Num + (10 ^ (-1 * PI_Keta))
                    End Select
                Else
                    WW_Num = WW_Num
                End If
            End If

            ' The sign is reapplied last, so the recursive rounding above only ever works on
            ' magnitudes.
            WW_Num = WW_Sign * WW_Num
            COM07_MarumeEx = WW_Num

            Exit Function
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_Err_COBOL = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ToString
            Exit Function

        Finally
            If WW_Err_COBOL <> "" Then
                MessageBox.Show(WW_Err_COBOL, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' 内税、外税の計算
    ''' </summary>
    ''' <param name="PI_Kin">対象数値</param>
    ''' <param name="PI_ZeiRit">税率</param>
    ''' <param name="PI_InOut">0:内税, 1:外税</param>
    ''' <param name="PI_Marume">丸め区分</param>
    ''' <returns>
    ''' <para>請求額無し金額</para>
    ''' <para>Out-税額</para>
    ''' </returns>
    Public Sub COM07_CalcZeiOff(ByVal PI_Kin As Decimal, _
                               ByVal PI_ZeiRit As Decimal, _
                               ByVal PI_InOut As Com07_Zeikbn, _
                               ByVal PI_Marume As Com07_RoundKbn, _
                       ByRef PO_ZeiOff As Decimal, ByRef PO_Zei As Decimal)
        Try
            PO_ZeiOff = 0
            PO_Zei = 0
            ' In inclusive mode, PI_Kin already contains the tax, and PI_ZeiRit is a percentage.
            ' For 1100 at 10, the tax is 1100 × 10 / 110 = 100 and the net amount is 1000.
            If PI_InOut = Com07_Zeikbn.Uti Then
                PO_Zei = (PI_Kin * PI_ZeiRit) / (100 + PI_ZeiRit)

                ' The tax is rounded to whole units. The two-stage flag is not passed, so the
                ' _2dan kinds round like plain Up or UpDown.
                PO_Zei = COM07_RoundDecimal(PO_Zei, 0, PI_Marume)
                PO_ZeiOff = PI_Kin - PO_Zei
            Else
                ' In exclusive mode, the tax is added on top, so 1000 at 8 gives 80, and the net
                ' output stays the input amount.
                PO_Zei = (PI_Kin * PI_ZeiRit) / 100

                PO_Zei = COM07_RoundDecimal(PO_Zei, 0, PI_Marume)
                PO_ZeiOff = PI_Kin
            End If


        Catch ex As Exception
            ' An exception here returns zero for both outputs without a dialog. An example is a
            ' rate of -100 in inclusive mode, which divides by zero.
            PO_ZeiOff = 0
            PO_Zei = 0
            Exit Sub
        End Try
    End Sub

End Module
