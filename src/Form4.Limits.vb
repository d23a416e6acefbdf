' Splits a total value into three formatted parts joined by separators, and resets three up-down
' controls to stored values when their weighted sum exceeds _maxTotal.
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upper bound that EnforceLimit compares the controls' weighted sum against.
    ''' </summary>
    Private _maxTotal As Integer

    Private Function FormatDuration(totalValue As Long) As String
        Dim result As String
        ' Int floors the quotient before CInt, so a fractional remainder never rounds up.
        Dim firstPart As Integer = CInt(Int(totalValue / UiText.dao))
        Dim secondPart As Integer = CInt(Int((totalValue - firstPart * UiText.dap) / UiText.aC))
        Dim thirdPart As Integer = CInt(totalValue - firstPart * UiText.bC - secondPart * UiText.cC)
        result = firstPart.ToString(UiText.dC) + UiText.eC + secondPart.ToString(UiText.fC) + UiText.gC + thirdPart.ToString(UiText.hC)
        Return result
    End Function

    Private Sub EnforceLimit(sender As Object, e As EventArgs)
        ' A sum exactly equal to _maxTotal is kept; only a larger one resets all three controls.
        If HoursUpDown.Value * UiText.iC + MinutesUpDown.Value * UiText.jC + SecondsUpDown.Value > _maxTotal Then
            HoursUpDown.Value = _defaultFirstValue
            MinutesUpDown.Value = _completedTasks
            SecondsUpDown.Value = _defaultThirdValue
        End If
    End Sub
End Class
