Option Explicit On

''' <summary>
''' DRCS 外字１文字。パターンのハッシュ、名前 ([外01] など)、代用字、出力するかどうかと画像。
''' </summary>
Public Class clsGaiji
    Public Hash As String
    Public Name As String = ""
    Public Text As String = ""
    Public bOutput As Boolean
    Public pic As System.Drawing.Bitmap
End Class
