' Declares one title constant that Friend access exposes everywhere in the assembly.
Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' Module members are implicitly shared, so callers can use the constant unqualified.
''' </summary>
Module modChangeTimeStamp1
    ' ********************************************************************************
    '  モジュール変数宣言
    ' ********************************************************************************
    Friend Const g_cnsProgTitle As String = "タイムスタンプ変更ツール"      ' プログラム名
End Module
