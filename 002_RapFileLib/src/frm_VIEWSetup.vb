Public Class frm_VIEWSetup
    Private clsRapFile As New RapFileControl
    Private clsCommon As New clsComParameter

    ''' <summary>
    ''' Message &amp;H112 is WM_SYSCOMMAND and &amp;HF060 is SC_CLOSE, so the title-bar close button
    ''' and Alt+F4 are swallowed. The form then closes only through Button3 or Button1, which set
    ''' gOk_CancelFlag first; Me.Close does not send this message.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H112 AndAlso m.WParam.ToInt32() = &HF060 Then
            '閉じるボタンの機能を無効にする
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Private Sub frm_VIEWSetup_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.Visible = True

        Me.Show()

        ' TopMost is set here and cleared further down, which lifts the form to the front without
        ' keeping it above other windows.
        Me.TopMost = True
        Application.DoEvents()

        Me.ShowInTaskbar = True
        Me.Text = gVersion_String & " [日付設定]"

        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.TopMost = False

        Application.DoEvents()

        txtDate.Text = "---/--/--"


        ' Only the time part of this base date is used. Adding 30 minutes 48 times gives entries
        ' 00:00:00 through 23:30:00.
        Dim wkDateTime As Date = CDate("2010/01/01 00:00:00")
        Dim icnt As Integer

        cmbTime.Items.Clear()

        For icnt = 0 To 47
            cmbTime.Items.Add(String.Format("{0:HH:mm:ss}", wkDateTime).Trim)
            wkDateTime = wkDateTime.AddMinutes(30)
            Application.DoEvents()
        Next

        cmbTime.SelectedIndex = 0

        lblDateTimeSt.Text = String.Format("{0:yyyy/MM/dd HH:mm:ss}", CDate(gVIEW_DateTimeSt.Trim)).Trim
        lblDateTimeEd.Text = String.Format("{0:yyyy/MM/dd HH:mm:ss}", CDate(gVIEW_DateTimeEd.Trim)).Trim

        ' With no earlier choice, the date and time default to the start of the allowed range.
        If gVIEW_SET_DateTime.Trim = "" Then
            gVIEW_SET_DateTime = lblDateTimeSt.Text.Trim
        End If

        txtDate.Text = String.Format("{0:yyyy/MM/dd}", CDate(gVIEW_SET_DateTime.Trim)).Trim
        cmbTime.Text = String.Format("{0:HH:mm:ss}", CDate(gVIEW_SET_DateTime.Trim)).Trim


        '線幅の設定
        cmbBoxSize.Items.Clear()

        cmbBoxSize.Items.Add("0.2")
        cmbBoxSize.Items.Add("0.4")
        cmbBoxSize.Items.Add("0.6")
        cmbBoxSize.Items.Add("0.8")
        cmbBoxSize.Items.Add("1.0")
        cmbBoxSize.Items.Add("1.5")
        cmbBoxSize.Items.Add("2.0")
        cmbBoxSize.Items.Add("2.5")
        cmbBoxSize.Items.Add("3.0")
        cmbBoxSize.Items.Add("3.5")
        cmbBoxSize.Items.Add("4.0")
        cmbBoxSize.Items.Add("4.5")
        cmbBoxSize.Items.Add("5.0")

        cmbBoxSize.SelectedIndex = 0

        Dim wkStr As String

        ' "#0.0" turns 1 into "1.0" and 0.2 into "0.2", so the stored width matches the list's
        ' text.
        wkStr = String.Format("{0:#0.0}", gVIEW_BoxSize).Trim

        cmbBoxSize.Text = wkStr.Trim

        '[上書き]、[新規作成選択]
        rbtnType1.Checked = True

        ' Any value other than 1 leaves rbtnType1 checked.
        If gVIEW_AppendData = 1 Then
            rbtnType2.Checked = True
        End If

    End Sub


    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Try
            ' A date or time that CDate cannot parse jumps to the Catch, which shows the same
            ' message. On an out-of-range value, gVIEW_SET_DateTime already holds it when the sub
            ' exits.
            gVIEW_SET_DateTime = String.Format("{0:yyyy/MM/dd HH:mm:ss}", CDate(txtDate.Text.Trim & " " & cmbTime.Text.Trim)).Trim

            ' Both ends are inclusive. With an end of 2010/01/02 12:00:00, 12:00:00 passes and
            ' 12:30:00 is rejected.
            If CDate(gVIEW_DateTimeSt.Trim) <= CDate(gVIEW_SET_DateTime.Trim) And CDate(gVIEW_SET_DateTime.Trim) <= CDate(gVIEW_DateTimeEd.Trim) Then

            Else
                MessageBox.Show("日付時刻の設定に誤りがあります。", "日付時刻設定確認", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                txtDate.Focus()
                Application.DoEvents()
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show("日付時刻の設定に誤りがあります。", "日付時刻設定確認", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            txtDate.Focus()
            Application.DoEvents()
            Exit Sub
        End Try

        If rbtnType1.Checked = True Then
            gVIEW_AppendData = 0
        Else
            gVIEW_AppendData = 1
        End If


        Try
            gVIEW_BoxSize = CDbl(cmbBoxSize.Text.Trim)

        Catch ex As Exception
            ' Unparseable text falls back to 0.2, the first list entry.
            gVIEW_BoxSize = 0.2
        End Try

        gOk_CancelFlag = True

        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Cancel leaves every gVIEW_ setting as it was.
        gOk_CancelFlag = False

        Me.Close()

    End Sub
End Class
