''' <summary>
''' Defines shared enumerations for return codes, database server location and a foreign flag, plus
''' timeout defaults that any code can read or overwrite.
''' </summary>
Public Module Com01Def
    '=== ユーザー定義列挙型 [strutureだとbyte型に出来ない] ==================================================
    Public Enum Com01Err As Integer     '[Err系] = 返却値
        Ok = 0
        Inv = 15

        ' -2xx 番台 [SYSTEM_RETを設定]
        ArgErr = -50
        ''' <summary>
        ''' ArgErr (-50) falls outside the -2xx band, which runs upward from Err at -255.
        ''' </summary>
        Err = -255
        ChkErr = -254
        PrKeyErr = -253
        LockErr = -252
    End Enum

    Public Enum genmDBServerFl As Integer
        'ローカル
        Local = 0
        'クラウド
        Cloud = 1
    End Enum

    '外国フラグ
    Public Enum Com01Def_gaikokuFlag As Integer
        Nashi = 0
        Ari = 1
    End Enum

    ''' <summary>
    ''' Public mutable fields, so a reassignment changes the value for every later reader.
    ''' </summary>
    Public C_cnnTimeout As Integer = 180
    Public C_sqlTimeout As Integer = 90
    Public C_lockTimeout As Integer = 9000
End Module
