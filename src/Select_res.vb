' A dialog that lets the user choose an option and an optional time range for each item in
' RuntimeState.SelectionInput, and writes the choice to RuntimeState.SelectionResult. On Load,
' ФорматОтображенияОкна builds one row (group box, check box, combo box, time text box) per input
' element, fills ComboBox1 with shared choices, preselects each row's highest-ranked option and
' sizes the window. The ComboBox1 and CheckBox1 handlers push their value to every row, and each
' row's LostFocus handler checks the typed range against that item's length. Button1_Click turns
' the controls into a JArray result. Closing then resets the shared input.
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq
Imports System.ComponentModel

Public Class Select_res
    ''' <summary>
    ''' Per-row control arrays, grown together with ReDim Preserve, so index i in each array and in
    ''' RuntimeState.SelectionInput is the same row.
    ''' </summary>
    Dim GroupBoxes As GroupBox()
    Dim CheckBoxes As CheckBox()
    Dim ComboBoxes As ComboBox()
    Dim TextBoxes As TextBox()
    ''' <summary>
    ''' Stays False until setup finishes, so the ComboBox1 and CheckBox1 handlers ignore events
    ''' raised while controls are being built.
    ''' </summary>
    Dim rowsBuilt As Boolean = False
    ''' <summary>
    ''' Number of rows built. It is also the next index into the control arrays and into
    ''' RuntimeState.SelectionInput.
    ''' </summary>
    Dim rowCount As Integer = 0
    ''' <summary>
    ''' Set during setup when an element's h1 value equals MessageTexts.sz2. It stops the two fixed
    ''' ComboBox1 entries being added, and Button1_Click uses its second result shape when TextBox1
    ''' is disabled.
    ''' </summary>
    Dim nota0 As Boolean = False
    Public Sub New()
        Me.InitializeComponent()
    End Sub
    ''' <summary>
    ''' Runs on the form's Load event.
    ''' </summary>
    Private Sub ЗагрузкаToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Default result, kept in RuntimeState.SelectionResult if the dialog closes without Button1.
        RuntimeState.SelectionResult = JArray.Parse(MessageTexts.Ny2)
        ' Turning TopMost on and then off brings the window to the front once without keeping it
        ' above other windows.
        Me.TopMost = True
        Me.TopMost = False
        ФорматОтображенияОкна(RuntimeState.SelectionInput)

    End Sub
    Private Sub ФорматОтображенияОкна(result As JArray)
        Try
            Try
                ' A missing key or empty array is swallowed here, so ComboBox1 keeps its designer
                ' text.
                ComboBox1.Text = result(0)(MessageTexts.Oy2)(0)(MessageTexts.Py2).ToString
            Catch
            End Try
            Dim nt As New ArrayList
            ' su starts at MessageTexts.Qy2 and adds each row's length in seconds. It later gives
            ' the total in TextBox1 and the MessageTexts.nz2 check.
            Dim su As Double = MessageTexts.Qy2
            Try
                ' Only the first element's Ry2 decides the path. An empty input makes result(0)
                ' throw, which lands in the Catch below.
                If result(0)(MessageTexts.Ry2).Count() <> 0 Then
                    For Each elem In result

                        ' With upper bound rowCount each array gets rowCount + 1 slots, e.g. the
                        ' second row (rowCount 1) grows each array to two entries and keeps row 0.
                        ReDim Preserve GroupBoxes(rowCount)
                        ReDim Preserve CheckBoxes(rowCount)
                        ReDim Preserve ComboBoxes(rowCount)
                        ReDim Preserve TextBoxes(rowCount)

                        ' The vertical offset Ty2 * rowCount stacks the rows, so row 2 sits at
                        ' twice the Ty2 step.
                        GroupBoxes(rowCount) = New GroupBox With {.Parent = Panel1, .Location = New Point(MessageTexts.Sy2, MessageTexts.Ty2 * rowCount), .BackColor = Color.Transparent, .Name = MessageTexts.Uy2 & rowCount, .Size = New Size(MessageTexts.Vy2, MessageTexts.Wy2), .Text = elem(AppConstants.Q), .Visible = True}

                        CheckBoxes(rowCount) = New CheckBox With {.Location = New Point(MessageTexts.Xy2, MessageTexts.Yy2), .Name = MessageTexts.Zy2 & rowCount, .Parent = GroupBoxes(rowCount), .Text = MessageTexts.euu, .Visible = True, .AutoSize = True, .Checked = True}

                        ComboBoxes(rowCount) = New ComboBox With {.Location = New Point(MessageTexts.euv, MessageTexts.euw), .Name = MessageTexts.eux & rowCount, .Parent = GroupBoxes(rowCount), .Size = New Size(MessageTexts.euy, MessageTexts.euz), .Text = elem(MessageTexts.eva)(0)(MessageTexts.evb).ToString, .Visible = True, .FlatStyle = FlatStyle.Popup}

                        Console.WriteLine(DownloadService.ShortenName(elem(AppConstants.i1).ToString, True))

                        ' A Double.Parse failure here is outside the inner Try. It ends the build
                        ' through the outer Catch, which returns the input unchanged and closes.
                        Dim las As Double = Double.Parse(DownloadService.ShortenName(elem(AppConstants.i1).ToString, True))
                        Dim hour As Long = 0
                        Dim minut As Long = 0
                        Dim sec As Long = 0
                        ' If this split fails, hour, minut and sec stay 0 and su is not increased,
                        ' so the row shows zero and adds nothing to the total.
                        Try
                            hour = Long.Parse(DownloadService.ShortenName(las / MessageTexts.evc, False))
                            minut = Long.Parse(DownloadService.ShortenName((las - hour * MessageTexts.evd) / MessageTexts.az2, False))
                            sec = DownloadService.ShortenName(las - hour * MessageTexts.bz2 - minut * MessageTexts.cz2_, False)

                            su += las
                        Catch
                        End Try

                        ' Tag holds the row index so the LostFocus handler can find this row and
                        ' its entry in RuntimeState.SelectionInput.
                        TextBoxes(rowCount) = New TextBox() With {.Location = New Point(MessageTexts.dz2_, MessageTexts.ez2), .Name = MessageTexts.fz2 & rowCount, .Parent = GroupBoxes(rowCount), .Tag = rowCount, .Text = String.Format(AppConstants.E1, hour, minut, sec), .Visible = True, .Size = New Size(MessageTexts.gz2, MessageTexts.hz2)}

                        ' Only one branch runs per element, and the last matching element decides
                        ' TextBox1. The h1 test is reached only when Q matches none of the listed
                        ' values.
                        If elem(AppConstants.Q).ToString = AppConstants.O1 Then
                            TextBox1.Text = MessageTexts.iz2
                        ElseIf elem(AppConstants.Q).ToString = MessageTexts.jz2 Then
                            TextBox1.Text = MessageTexts.kz2
                        ElseIf elem(AppConstants.Q).ToString = MessageTexts.lz2 Then
                            ComboBox1.Enabled = False
                        ElseIf elem(AppConstants.Q).ToString = MessageTexts.mz2 Then
                            If su = MessageTexts.nz2 Then
                                TextBox1.Text = MessageTexts.oz2
                            End If
                        ElseIf elem(AppConstants.Q).ToString = MessageTexts.pz2 Then
                            TextBox1.Text = MessageTexts.qz2
                            Button1.Text = MessageTexts.rz2
                        ElseIf elem(AppConstants.h1).ToString = MessageTexts.sz2 Then
                            nota0 = True
                            Label2.Text = MessageTexts.tz2
                            TextBox1.Text = MessageTexts.uz2
                        End If

                        AddHandler TextBoxes(rowCount).LostFocus, AddressOf ПроверкаВведённогоЗначения_Разрешения
                        Try
                            ' A missing vz2 list throws and is swallowed, leaving that row's combo
                            ' box empty.
                            For Each el In elem(MessageTexts.vz2)
                                ComboBoxes(rowCount).Items.Add(el(MessageTexts.wz2))
                                ' nt gathers entries for ComboBox1, which are added after its
                                ' fixed entries.
                                If (nt.IndexOf(el(MessageTexts.xz2)) = -1) Then
                                    nt.Add(el(MessageTexts.yz2))
                                End If
                            Next
                        Catch
                        End Try

                        rowCount += 1
                    Next

                Else
                    ' With no Ry2 entries, the dialog closes with the input as result only when i1
                    ' equals MessageTexts.zz2. Otherwise it goes on with zero rows.
                    If result(0)(AppConstants.i1) = MessageTexts.zz2 Then
                        TextBox1.Text = MessageTexts.Az2
                        RuntimeState.SelectionResult = result
                        Me.Close()
                    End If
                End If
            Catch
                ' Close does not stop this method, so the layout below still runs after a failed
                ' build.
                TextBox1.Text = MessageTexts.Bz2
                RuntimeState.SelectionResult = result
                Me.Close()
            End Try

            ' SelectedIndex = 0 raises SelectedIndexChanged while rowsBuilt is still False, so the
            ' per-item boxes keep their own preselection.
            If nota0 = False Then
                ComboBox1.Items.Add(MessageTexts.Cz2)
                ComboBox1.Items.Add(MessageTexts.Dz2)
                ComboBox1.SelectedIndex = 0
            End If

            ' When nota0 is True these are ComboBox1's only entries.
            For Each Obj In nt
                ComboBox1.Items.Add(Obj)
            Next
            Try
                ' For each row this keeps the first item when nothing is selected, then moves to
                ' any later item with a higher Разреш value, e.g. items ranked 3, 7, 5 end on 7.
                ' With no rows built, ComboBoxes is Nothing, and the throw is swallowed below.
                For Each ComboBox In ComboBoxes
                    For Each it In ComboBox.Items
                        If IsNothing(ComboBox.selecteditem) Then
                            ComboBox.SelectedItem = it
                        Else
                            If ComboBox.SelectedItem.ToString <> MessageTexts.Iz2 AndAlso it.ToString <> MessageTexts.Jz2 Then
                                If Разреш(ComboBox.SelectedItem) < Разреш(it) Then
                                    ComboBox.SelectedItem = it
                                End If
                            End If
                        End If
                    Next
                Next
            Catch
            End Try

            Try
                ' Several rows disable the shared TextBox1 and CheckBox1, so Button1_Click falls
                ' to the per-row branch and each row's own text box carries its range.
                If rowCount > 1 Then
                    TextBox1.Enabled = False
                    CheckBox1.Enabled = False

                    TextBox1.Text = MessageTexts.Mz2
                ElseIf TextBox1.Text = MessageTexts.Nz2 Then
                    TextBox1.Enabled = False
                    CheckBox1.Enabled = False
                ElseIf TextBox1.Text = MessageTexts.Oz2 Then
                    TextBox1.Enabled = False
                    CheckBox1.Enabled = False
                    Label2.Text = MessageTexts.Pz2
                Else
                    If rowCount = 1 Then
                        CheckBox1.Enabled = False
                    End If
                    ' Int floors each step, splitting the summed seconds into hours, minutes and
                    ' seconds in the same format the rows use.
                    Dim iI As Integer = Int(su / MessageTexts.Qz2)
                    Dim mI As Integer = Int((su - iI * MessageTexts.Rz2) / MessageTexts.Sz2)
                    Dim sI As Integer = su - iI * MessageTexts.Tz2 - mI * MessageTexts.Uz2
                    TextBox1.Text = String.Format(AppConstants.E1, iI, mI, sI)
                End If
            Catch
            End Try
            ' Window and panel sizes are set only for 0 to 3 rows. Larger counts keep the designer
            ' sizes.
            Select Case rowCount
                Case 0
                    Button1.Top = MessageTexts.Vz2_
                    Me.Height = MessageTexts.Wz2_
                    Panel1.Visible = False
                Case 1
                    Button1.Top = MessageTexts.Xz2_
                    Me.Height = MessageTexts.Yz2_
                    Panel1.Visible = False
                Case 2
                    Button1.Top = MessageTexts.Zz2
                    Me.Height = MessageTexts.eve
                    Panel1.Height = MessageTexts.evf
                Case 3
                    Button1.Top = MessageTexts.evg
                    Me.Height = MessageTexts.evh
                    Panel1.Height = MessageTexts.evi
            End Select
            ' Places the window vertically from the working-area height minus the form height.
            Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / MessageTexts.evj
            ' Set last, so an exception that skips this line leaves the CheckBox1 and ComboBox1
            ' handlers inert.
            rowsBuilt = True
        Catch ex As Exception
            ' The log carries the input, the error message and the shared input, so a failed build
            ' can be reproduced.
            DownloadService.RecordEventAsync(MessageTexts.evk, MessageTexts.evl, True, result.ToString + MessageTexts.evm + ex.Message + RuntimeState.SelectionInput.ToString)
            MsgBox(MessageTexts.evn)
        End Try
    End Sub
    Private Sub ПроверкаВведённогоЗначения_Разрешения(sender As Object, e As EventArgs)
        ' Tag was set to the row index when the text box was created, so rN indexes both TextBoxes
        ' and RuntimeState.SelectionInput.
        Dim rN As Integer = sender.Tag
        Dim oi As Integer
        Try
            ' oi is the item's length in seconds. A missing or non-numeric length fixes the box at
            ' AppConstants.h2 and disables it.
            oi = Int(RuntimeState.SelectionInput(rN)(AppConstants.i1))
        Catch
            DownloadService.RecordEventAsync(MessageTexts.bA2, MessageTexts.cA2, False, MessageTexts.dA2)
            MsgBox(MessageTexts.eA2)
            TextBoxes(rN).Text = AppConstants.h2
            TextBoxes(rN).Enabled = False
            Exit Sub
        End Try
        ' Hour, Minut and sec rebuild the same full-length default text that setup wrote into the
        ' box.
        Dim Hour As Integer = Int(oi / MessageTexts.fA2)
        Dim Minut As Integer = Int((oi - Hour * MessageTexts.gA2) / MessageTexts.hA2)
        Dim sec As Integer = oi - Hour * MessageTexts.iA2 - Minut * MessageTexts.jA2
        ' Text equal to AppConstants.h2 is left untouched.
        If TextBoxes(rN).Text <> AppConstants.h2 Then
            If Not Regex.Match(TextBoxes(rN).Text, MessageTexts.kA2).Success Then
                TextBoxes(rN).Text = String.Format(AppConstants.E1, Hour, Minut, sec)
            End If
            ' The parts stay strings, and the arithmetic below converts them through late binding.
            Dim rangeParts = TextBoxes(rN).Text.Split(MessageTexts.lA2)
            Dim textBoxH = rangeParts(0).Split(MessageTexts.nA2)
            Dim textBoxM = rangeParts(1).Split(MessageTexts.pA2)
            Dim h_1 = textBoxH(0)
            Dim m_1 = textBoxH(1)
            Dim s_1 = textBoxH(2)
            Dim h_2 = textBoxM(0)
            Dim m_2 = textBoxM(1)
            Dim s_2 As Integer = textBoxM(2)
            ' Range length in seconds, end minus start. A range longer than the item, ending before
            ' its start or ending past the item is reset.
            Dim rangeSeconds As Integer = (h_2 - h_1) * MessageTexts.qA2_ + (m_2 - m_1) * MessageTexts.rA2_ + (s_2 - s_1)
            If rangeSeconds > oi OrElse rangeSeconds < 0 OrElse h_2 * MessageTexts.qA2_ + m_2 * MessageTexts.rA2_ + s_2 > oi Then
                TextBoxes(rN).Text = String.Format(AppConstants.E1, Hour, Minut, sec)
                Exit Sub
            End If
            ' A start at or past the end of the item resets the box even when the range passed the
            ' test above. E.g. start and end both equal oi give a range of 0 and an end not past
            ' oi, but are reset here.
            If h_1 * MessageTexts.sA2_ + m_1 * MessageTexts.tA2_ + s_1 >= oi Then
                TextBoxes(rN).Text = String.Format(AppConstants.E1, Hour, Minut, sec)
            End If
        End If
    End Sub
    Private Sub Select_res_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' Setting Cancel stops the form's built-in help mode after the link is opened.
        DownloadService.OpenLink(String.Format(MessageTexts.uA2, AppConstants.k3))
        e.Cancel = True
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

        ' Every row's check box follows CheckBox1.
        If rowsBuilt AndAlso CheckBoxes IsNot Nothing Then
            For Each CheckBox In CheckBoxes
                CheckBox.Checked = CheckBox1.Checked
            Next
        End If

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If rowsBuilt = True AndAlso ComboBoxes IsNot Nothing Then
            For Each ComboBox In ComboBoxes
                For Each it In ComboBox.Items
                    ' MessageTexts.xA2 picks each row's highest Разреш item and MessageTexts.CA2
                    ' its lowest, with the same skip rules as setup.
                    If String.Compare(ComboBox1.SelectedItem, MessageTexts.xA2) = 0 Then
                        If IsNothing(ComboBox.selecteditem) Then
                            ComboBox.SelectedItem = it
                        Else
                            ' The entries that setup skips have no number to compare.
                            If ComboBox.SelectedItem.ToString <> MessageTexts.Iz2 AndAlso it.ToString <> MessageTexts.Jz2 AndAlso Разреш(ComboBox.SelectedItem) < Разреш(it) Then
                                ComboBox.SelectedItem = it
                            End If
                        End If
                        Continue For
                    ElseIf String.Compare(ComboBox1.SelectedItem, MessageTexts.CA2) = 0 Then
                        If IsNothing(ComboBox.selecteditem) Then
                            ComboBox.SelectedItem = it
                        Else
                            If ComboBox.SelectedItem.ToString <> MessageTexts.Iz2 AndAlso it.ToString <> MessageTexts.Jz2 AndAlso Разреш(ComboBox.SelectedItem) > Разреш(it) Then
                                ComboBox.SelectedItem = it
                            End If
                        End If
                        Continue For
                    End If
                    ' For any other entry, each row selects the item whose text equals ComboBox1's
                    ' selection. Rows without such an item keep their selection.
                    If String.Compare(ComboBox1.SelectedItem, it) = 0 Then

                        ComboBox.SelectedItem = ComboBox1.SelectedItem
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Takes the text before the first IA2, then before the first JA2, and converts it with Int. A
    ''' non-numeric start throws. The parameter shadows the rowCount field, which is left unchanged.
    ''' </summary>
    Private Function Разреш(rowCount As String) As Integer
        Return Int(rowCount.Split(MessageTexts.IA2)(0).Split(MessageTexts.JA2)(0))
    End Function
    ''' <summary>
    ''' Resets RuntimeState.SelectionInput so a later dialog does not see this request's list.
    ''' </summary>
    Private Sub FormClosingEvent(sender As Object, e As CancelEventArgs) Handles Me.Closing
        RuntimeState.SelectionInput = JArray.Parse(MessageTexts.KA2)
        ' The form is disposed here, so the result must already be in
        ' RuntimeState.SelectionResult, which Load and Button1_Click set before Close.
        MyBase.Dispose()
    End Sub
    ''' <summary>
    ''' Writes RuntimeState.SelectionResult in one of three shapes: a shared range, a nota0 choice, or one object
    ''' per checked row.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' An enabled TextBox1 means a single shared range, so one object is built from the first
        ' input element.
        If TextBox1.Enabled Then
            Dim sc As JArray = JArray.Parse(MessageTexts.LA2)
            Dim vibor As String = MessageTexts.MA2
            ' ee is an Object, so the comparison is late bound. It starts at 0, so only an option
            ' above 0 is chosen.
            Dim ee As Object = 0
            ' mi starts at MessageTexts.NA2, and an option must be below it to be chosen.
            Dim mi As Long = MessageTexts.NA2
            ' The mode test does not depend on opt. For a plain entry the first option whose TA2
            ' equals ComboBox1.Text wins, and no match leaves vibor at MessageTexts.MA2.
            For Each opt In RuntimeState.SelectionInput(0)(MessageTexts.OA2)
                If String.Compare(ComboBox1.SelectedItem, MessageTexts.PA2) = 0 Then

                    Dim st As Long = Long.Parse(DownloadService.ShortenName(opt(MessageTexts.QA2).ToString, False))
                    If ee < st Then
                        ee = st
                        vibor = opt(AppConstants.h1).ToString
                    End If
                ElseIf String.Compare(ComboBox1.SelectedItem, MessageTexts.RA2) = 0 Then
                    Dim st As Long = Long.Parse(DownloadService.ShortenName(opt(MessageTexts.SA2).ToString, False))
                    If mi > st Then
                        mi = st
                        vibor = opt(AppConstants.h1).ToString
                    End If
                ElseIf String.Compare(ComboBox1.Text, opt(MessageTexts.TA2).ToString) = 0 Then
                    vibor = opt(AppConstants.h1).ToString
                    Exit For
                End If
            Next
            Dim Urlkadrov As String = MessageTexts.UA2
            ' When i1 equals MessageTexts.VA2 the range step is skipped and Urlkadrov stays
            ' MessageTexts.UA2.
            If Not RuntimeState.SelectionInput(0)(AppConstants.i1).ToString = MessageTexts.VA2 Then
                Dim lengthSeconds As Integer = Int(RuntimeState.SelectionInput(0)(AppConstants.i1))
                Dim hours As Integer = Int(lengthSeconds / MessageTexts.WA2)
                Dim minutes As Integer = Int((lengthSeconds - hours * MessageTexts.XA2_) / MessageTexts.YA2)
                Dim seconds As Integer = lengthSeconds - hours * MessageTexts.ZA2 - minutes * MessageTexts.evo
                ' Text equal to the full-length default counts as untouched and keeps the default
                ' Urlkadrov, so only a changed range is written.
                If Not TextBox1.Text = String.Format(AppConstants.E1, hours, minutes, seconds) Then
                    Try
                        Dim rangeParts = TextBox1.Text.Split(MessageTexts.evp)
                        Dim startParts = rangeParts(0).Split(MessageTexts.evr)
                        Dim endParts = rangeParts(1).Split(MessageTexts.evt)
                        Dim startHours As Integer = startParts(0)
                        Dim startMinutes As Integer = startParts(1)
                        Dim startSeconds As Integer = startParts(2)
                        Dim endHours As Integer = endParts(0)
                        Dim endMinutes As Integer = endParts(1)
                        Dim endSeconds As Integer = endParts(2)
                        Dim rangeSeconds As Integer = (endHours - startHours) * MessageTexts.evu + (endMinutes - startMinutes) * MessageTexts.evv + (endSeconds - startSeconds)
                        ' The start text is joined to the range length in seconds, e.g. a range
                        ' from start a to end b carries a's text and b minus a seconds.
                        Urlkadrov = TextBox1.Text.Split(MessageTexts.evw)(0) + MessageTexts.evx + CStr(rangeSeconds)
                    Catch
                        ' After a parse failure a message is shown and the default Urlkadrov is
                        ' still written to the result.
                        MsgBox(MessageTexts.aB2, MessageTexts.bB2)
                    End Try
                End If
            End If
            ' Q is copied from the first input element, h1 carries the chosen option and i1 the
            ' range.
            Dim vy As New JObject From {{AppConstants.Q, RuntimeState.SelectionInput(0)(AppConstants.Q)}, {AppConstants.h1, vibor}, {AppConstants.i1, Urlkadrov}}
            sc.Add(vy)
            RuntimeState.SelectionResult = sc
        ElseIf nota0 = True Then
            ' In this shape h1 is ComboBox1's text as typed and i1 is the fixed MessageTexts.dB2.
            Dim Video As JArray = JArray.Parse(MessageTexts.cB2)
            Dim kd As New JObject From {{AppConstants.Q, RuntimeState.SelectionInput(0)(AppConstants.Q)}, {AppConstants.h1, ComboBox1.Text}, {AppConstants.i1, MessageTexts.dB2}}
            Video.Add(kd)
            RuntimeState.SelectionResult = Video
        Else

            Dim pi As JArray = JArray.Parse(MessageTexts.eB2)
            ' Rows were built one per input element in order, so oi indexes both. Unchecked rows
            ' are left out, and if none are checked the result is pi as parsed from
            ' MessageTexts.eB2.
            For oi = 0 To rowCount - 1
                If CheckBoxes(oi).Checked Then
                    Dim vibor As String = MessageTexts.fB2
                    For Each opt In RuntimeState.SelectionInput(oi)(MessageTexts.gB2)
                        ' The first option whose hB2 equals the row's combo text is used, and no
                        ' match keeps MessageTexts.fB2.
                        If opt(MessageTexts.hB2).ToString = ComboBoxes(oi).Text Then
                            vibor = opt(AppConstants.h1).ToString
                            Exit For
                        End If
                    Next
                    Dim Urlkadrov As String = MessageTexts.iB2

                    If Not RuntimeState.SelectionInput(oi)(AppConstants.i1).ToString = MessageTexts.jB2 Then
                        Dim lengthSeconds As Integer = Int(RuntimeState.SelectionInput(oi)(AppConstants.i1))
                        Dim hours As Integer = Int(lengthSeconds / MessageTexts.kB2)
                        Dim minutes As Integer = Int((lengthSeconds - hours * MessageTexts.lB2) / MessageTexts.mB2)
                        Dim seconds As Integer = lengthSeconds - hours * MessageTexts.nB2 - minutes * MessageTexts.oB2
                        ' The same untouched-text test and range arithmetic as the shared branch,
                        ' applied to this row's text box.
                        If Not TextBoxes(oi).Text = String.Format(AppConstants.E1, hours, minutes, seconds) Then
                            Try
                                Dim rangeParts = TextBoxes(oi).Text.Split(MessageTexts.pB2)
                                Dim startParts = rangeParts(0).Split(MessageTexts.rB2)
                                Dim endParts = rangeParts(1).Split(MessageTexts.tB2)
                                Dim startHours As Integer = startParts(0)
                                Dim startMinutes As Integer = startParts(1)
                                Dim startSeconds As Integer = startParts(2)
                                Dim endHours As Integer = endParts(0)
                                Dim endMinutes As Integer = endParts(1)
                                Dim endSeconds As Integer = endParts(2)
                                Dim rangeSeconds As Integer = (endHours - startHours) * MessageTexts.uB2 + (endMinutes - startMinutes) * MessageTexts.vB2 + (endSeconds - startSeconds)
                                Urlkadrov = TextBoxes(oi).Text.Split(MessageTexts.wB2)(0) + MessageTexts.xB2 + CStr(rangeSeconds)
                            Catch
                                MsgBox(MessageTexts.yB2, MessageTexts.zB2)
                            End Try
                        End If
                    End If
                    Dim vy As New JObject From {{AppConstants.Q, RuntimeState.SelectionInput(oi)(AppConstants.Q)}, {AppConstants.h1, vibor}, {AppConstants.i1, Urlkadrov}}
                    pi.Add(vy)
                End If
            Next
            RuntimeState.SelectionResult = pi
        End If
        ' Closing raises Closing, which resets RuntimeState.SelectionInput.
        Me.Close()

    End Sub
    Private Sub maxform(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
        ' Runs only when RuntimeState.DarkMode is set, after the handle it is given exists.
        If RuntimeState.DarkMode Then
            My.Forms.front.ApplyDarkMode(Me.Handle, Me.Controls)
        End If

    End Sub
End Class
