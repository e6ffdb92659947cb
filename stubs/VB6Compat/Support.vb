' Stand-in for the Support module of Microsoft.VisualBasic.Compatibility.VB6 (not the real
' library): the twips conversions that 006, 010 and 015 call.
' The assembly is named VB6Compat, not Microsoft.VisualBasic.Compatibility: that name is in the .NET
' reference pack, and a reference by it binds to the strong-named original, which Mono lacks.
Imports System.Drawing

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        Private _dpiX As Single = 0
        Private _dpiY As Single = 0

        Private Sub ReadDpi()
            If _dpiX > 0 Then Return
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    _dpiX = g.DpiX
                    _dpiY = g.DpiY
                End Using
            Catch
            End Try
            If _dpiX <= 0 Then _dpiX = 96
            If _dpiY <= 0 Then _dpiY = 96
        End Sub

        ' 1440 twips make an inch.
        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            ReadDpi()
            Return X * _dpiX / 1440.0
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            ReadDpi()
            Return Y * _dpiY / 1440.0
        End Function

    End Module

End Namespace
