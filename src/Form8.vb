' Shows a message about a version string passed to SetString, picking the group box and label text
' from how that string's third field splits, then restacking the controls to fit the label.
' SetString stores the full string, which both link handlers later use to build what they pass to
' DownloadService.OpenLink, so it should run before either link is clicked.
Imports System.Linq.Expressions

Public Class Form8
    ''' <summary>
    ''' Full string last given to SetString; Nothing until then.
    ''' </summary>
    Dim latestVersion As String
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        DownloadService.OpenLink(latestVersion)
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Another version clicked button q2 of its form e here; this program has no such form or button.
        Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DownloadService.OpenLink(String.Format(r2.SS, W1.p2))
    End Sub

    Public Sub SetString(str As String)
        Dim temp As String()
        ' Needs at least three W1.W-separated fields, or temp(2) throws IndexOutOfRangeException.
        temp = str.Split(W1.W)
        Dim thisVer As String() = temp(2).Split(r2.TS)
        latestVersion = str
        LinkLabel1.Text = r2.US & str
        ' With fewer than two parts, only the group box text is set and the layout code below is
        ' skipped.
        If thisVer.Count < 2 Then
            GroupBox1.Text = r2.VS
            Exit Sub
        End If
        Dim subVer As String = thisVer(thisVer.Count - 2)
        ' isNum ends True only if subVer and every part are numeric: parts 1,2,3 give True, while
        ' 1,2,x stop at x and go to the Select Case on 2.
        Dim isNum As Boolean = False
        If IsNumeric(subVer) Then
            For Each s As String In thisVer
                If IsNumeric(s) Then
                    isNum = True
                Else
                    isNum = False
                    Exit For
                End If
            Next
        End If
        If isNum Then
            If InStr(str, W1.k1) <> 0 Then
                GroupBox1.Text = r2.WS
                Label1.Text = r2.XS
            Else
                GroupBox1.Text = r2.YS
                Label1.Text = r2.ZS
            End If
        Else
            Select Case subVer
                Case r2.djg
                    GroupBox1.Text = String.Format(r2.dji, W1.chp)
                    Label1.Text = String.Format(r2.djj, W1.chp) & r2.djk & String.Format(r2.djl, W1.X1) & r2.djm & String.Format(r2.djn, W1.Z1) & r2.djo & String.Format(r2.djp, W1.K1, W1.T1)
                Case r2.djh
                    GroupBox1.Text = r2.aT
                    Label1.Text = r2.bT
                Case Else
                    GroupBox1.Text = r2.cT
                    Label1.Text = r2.dT
            End Select
        End If
        ' Sizes the group box to the label, then places the link and buttons from the group box's
        ' new bottom edge.
        GroupBox1.Height = Label1.Height + r2.eT
        LinkLabel1.Top = GroupBox1.Height + GroupBox1.Top + r2.fT
        Button1.Top = LinkLabel1.Top + r2.gT
        Button2.Top = Button1.Top
        Button3.Top = GroupBox1.Top + GroupBox1.Height - r2.hT
        Me.Height = Button2.Top + r2.iT
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / r2.jT
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Appends the stored full string after the formatted prefix.
        DownloadService.OpenLink(String.Format(r2.kT, W1.p2) + latestVersion)
    End Sub
End Class
