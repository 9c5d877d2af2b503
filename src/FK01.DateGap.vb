' Works out how many days lie between a base date's weekday, given as a single Japanese weekday
' character, and the next occurrence of a target weekday coded from 91 (Monday) to 97 (Sunday).
' The outer Select picks the target code and the inner Select looks up the base weekday, so each
' of the 49 combinations is a fixed table entry rather than a calculation. Every entry equals
' (target index − base index + 7) mod 7 with Monday as 0. The result therefore stays from 0 to 6,
' and it is 0 when the base day already falls on the target weekday. The function is private, so
' only code inside the partial module FK01 can call it.
Option Strict Off
Option Explicit On

Imports FKCM01Kyoutuu.FKCM01Kyoutuu
Imports CASTCommon
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Data.SqlClient
Imports System
Imports System.Runtime.InteropServices

Partial Public Module FK01

#Region " 獲得関数 共通 "

    '次回支払予定を計算
    ''' <summary>
    ''' 基準日の曜日(文字列)から指定曜日No(91:月～97:日)の次回支払日までの日数ギャップを取得
    ''' </summary>
    ''' <returns>日数ギャップ(0～6)</returns>
    ''' <remarks></remarks>
    Private Function FK01_GetDateGap_Youbi_and_YoubiNo(ByVal PI_KijyunYoubi As String, ByVal PI_TargetYoubiNo As String) As _
    Integer
        ' Holds the gap chosen by the nested lookup and is the only value the function returns.
        Dim WL_Result As Integer
        Try
            ' Starting at zero means an unrecognised target code or weekday string falls through
            ' every Case, and the caller gets a gap of 0, which cannot be told apart from a
            ' same-day match.
            WL_Result = 0
            ' Codes are compared as strings, so only the exact two-character values 91 to 97
            ' match; a padded or differently formatted code such as "091" gets the default 0.
            Select Case PI_TargetYoubiNo
                ' For a Monday target the gap counts forward from the base weekday, so a Tuesday
                ' base needs 6 days to reach the following Monday.
                Case "91"
                    '次回支払日が基準日の次の月曜の場合
                    Select Case PI_KijyunYoubi
                        ' When the base weekday equals the target, the gap is 0, so the base date
                        ' itself counts as the next day rather than one a week later.
                        Case "月"
                            WL_Result = 0
                            Exit Select
                        Case "火"
                            WL_Result = 6
                            Exit Select
                        Case "水"
                            WL_Result = 5
                            Exit Select
                        Case "木"
                            WL_Result = 4
                            Exit Select
                        Case "金"
                            WL_Result = 3
                            Exit Select
                        Case "土"
                            WL_Result = 2
                            Exit Select
                        Case "日"
                            WL_Result = 1
                            Exit Select
                    End Select
                    ' Visual Basic Case blocks do not fall through, so these Exit Select
                    ' statements only end the block early; the inner ones leave the inner Select
                    ' and this one leaves the outer Select.
                    Exit Select

                ' For a Tuesday target, a Monday base is 1 day short, while a Wednesday base wraps
                ' round the week to 6.
                Case "92"
                    '次回支払日が基準日の次の火曜の場合
                    Select Case PI_KijyunYoubi
                        Case "月"
                            WL_Result = 1
                            Exit Select
                        Case "火"
                            WL_Result = 0
                            Exit Select
                        Case "水"
                            WL_Result = 6
                            Exit Select
                        Case "木"
                            WL_Result = 5
                            Exit Select
                        Case "金"
                            WL_Result = 4
                            Exit Select
                        Case "土"
                            WL_Result = 3
                            Exit Select
                        Case "日"
                            WL_Result = 2
                            Exit Select
                    End Select
                    Exit Select

                ' For a Wednesday target, a Thursday base (index 3) gives (2 − 3 + 7) mod 7 = 6.
                Case "93"
                    '次回支払日が基準日の次の水曜の場合
                    Select Case PI_KijyunYoubi
                        Case "月"
                            WL_Result = 2
                            Exit Select
                        Case "火"
                            WL_Result = 1
                            Exit Select
                        Case "水"
                            WL_Result = 0
                            Exit Select
                        Case "木"
                            WL_Result = 6
                            Exit Select
                        Case "金"
                            WL_Result = 5
                            Exit Select
                        Case "土"
                            WL_Result = 4
                            Exit Select
                        Case "日"
                            WL_Result = 3
                            Exit Select
                    End Select
                    Exit Select

                ' For a Thursday target, a Sunday base (index 6) gives (3 − 6 + 7) mod 7 = 4.
                Case "94"
                    '次回支払日が基準日の次の木曜の場合
                    Select Case PI_KijyunYoubi
                        Case "月"
                            WL_Result = 3
                            Exit Select
                        Case "火"
                            WL_Result = 2
                            Exit Select
                        Case "水"
                            WL_Result = 1
                            Exit Select
                        Case "木"
                            WL_Result = 0
                            Exit Select
                        Case "金"
                            WL_Result = 6
                            Exit Select
                        Case "土"
                            WL_Result = 5
                            Exit Select
                        Case "日"
                            WL_Result = 4
                            Exit Select
                    End Select
                    Exit Select

                ' For a Friday target, a Tuesday base gives (4 − 1 + 7) mod 7 = 3 and a Saturday
                ' base gives (4 − 5 + 7) mod 7 = 6.
                Case "95"
                    '次回支払日が基準日の次の金曜の場合
                    Select Case PI_KijyunYoubi
                        Case "月"
                            WL_Result = 4
                            Exit Select
                        Case "火"
                            WL_Result = 3
                            Exit Select
                        Case "水"
                            WL_Result = 2
                            Exit Select
                        Case "木"
                            WL_Result = 1
                            Exit Select
                        Case "金"
                            WL_Result = 0
                            Exit Select
                        Case "土"
                            WL_Result = 6
                            Exit Select
                        Case "日"
                            WL_Result = 5
                            Exit Select
                    End Select
                    Exit Select

                ' For a Saturday target, Monday to Friday count down from 5 to 1, and only a
                ' Sunday base wraps, giving (5 − 6 + 7) mod 7 = 6.
                Case "96"
                    '次回支払日が基準日の次の土曜の場合
                    Select Case PI_KijyunYoubi
                        Case "月"
                            WL_Result = 5
                            Exit Select
                        Case "火"
                            WL_Result = 4
                            Exit Select
                        Case "水"
                            WL_Result = 3
                            Exit Select
                        Case "木"
                            WL_Result = 2
                            Exit Select
                        Case "金"
                            WL_Result = 1
                            Exit Select
                        Case "土"
                            WL_Result = 0
                            Exit Select
                        Case "日"
                            WL_Result = 6
                            Exit Select
                    End Select
                    Exit Select

                ' Sunday is the last index, 6, so no base weekday wraps here and the gap is simply
                ' 6 minus the base index; for example, Thursday gives 3.
                Case "97"
                    '次回支払日が基準日の次の日曜の場合
                    Select Case PI_KijyunYoubi
                        Case "月"
                            WL_Result = 6
                            Exit Select
                        Case "火"
                            WL_Result = 5
                            Exit Select
                        Case "水"
                            WL_Result = 4
                            Exit Select
                        Case "木"
                            WL_Result = 3
                            Exit Select
                        Case "金"
                            WL_Result = 2
                            Exit Select
                        Case "土"
                            WL_Result = 1
                            Exit Select
                        Case "日"
                            WL_Result = 0
                            Exit Select
                    End Select
                    Exit Select

            End Select

            ' Every path through the table, including the unmatched ones, reaches this line with a
            ' value from 0 to 6.
            Return WL_Result
        Catch ex As Exception

        End Try
    End Function

#End Region

End Module
